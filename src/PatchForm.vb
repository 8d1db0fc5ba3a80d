Imports System.Threading

Public Class PatchForm
    ''' <summary>
    ''' Set False on Load and True after the first Activated event runs init, so the slow startup
    ''' checks run once and not each time the window regains focus.
    ''' </summary>
    Dim RunOnce As Boolean

    ''' <summary>
    ''' Worker thread for client patch downloads. Load assigns an unstarted thread so FormClosed can
    ''' test IsAlive before any download has begun. patch_res replaces it with a fresh thread that
    ''' it starts.
    ''' </summary>
    Dim tThread As Thread
    ''' <summary>
    ''' Filled by find_patch from the downloaded list, with indices following the lines of that
    ''' list. patch_patch and unpatch_patch look entries up by Name against the ListBox1 selection.
    ''' </summary>
    Dim YunPatchData() As Yunpatch_type
    ''' <summary>
    ''' Filled by find_res from the INI list. patch_res and unpatch_res match entries by Name
    ''' against ListBox2. The Key field is both the remote folder in download URLs and the file-name
    ''' prefix used when deleting.
    ''' </summary>
    Dim YunResData() As GamePatch.Yunres_type
    ''' <summary>
    ''' Built from the LOCALAPPDATA folder's sibling LocalLow. Its last-write time is the local
    ''' timestamp that find_cfg compares with the cloud stamp.
    ''' </summary>
    Dim localfile As String = Environment.GetEnvironmentVariable("LOCALAPPDATA") & "\..\LocalLow\DNF\DNF.cfg"
    ''' <summary>
    ''' Separator between the display name and the file name on each line of the downloaded custom
    ''' patch list.
    ''' </summary>
    Private Const PatchSPT As String = "{PatchSplitFlag}"

    ''' <summary>
    ''' Lets the worker thread run printf on the UI thread through Me.Invoke.
    ''' </summary>
    Delegate Sub invoker_string(ByVal vstr As String)

    Dim vLogStr As String

    ''' <summary>
    ''' Shared with DownloadFile on the worker thread: patch_res writes this field and
    ''' thread_ArrayList before starting the thread, and the thread only reads them.
    ''' </summary>
    Public thread_Dest_Directory As String
    Public thread_ArrayList As ArrayList

    Private Declare Function GetTickCount Lib "kernel32" () As Integer

    ''' <summary>
    ''' One custom patch. Name is shown in ListBox1, and File is both the remote item suffix and the
    ''' file name written under ImagePacks2.
    ''' </summary>
    Structure Yunpatch_type
        Dim Name As String
        Dim File As String
    End Structure

    ''' <summary>
    ''' Appends to the log box and scrolls to the end. DoEvents lets the log repaint while long work
    ''' runs on the UI thread. It must run on the UI thread, which is why DownloadFile calls it
    ''' through Invoke.
    ''' </summary>
    Private Sub printf(ByVal vString As String)
        TextBox2.AppendText(vString)
        TextBox2.SelectionStart = TextBox2.Text.Length
        TextBox2.SelectionLength = 0
        TextBox2.ScrollToCaret()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Writes a timestamped separator line that closes each operation's block in the log.
    ''' </summary>
    Private Sub printl()
        TextBox2.AppendText("--------------------" & Code.Get_Time_Now() & "--------------------" & vbNewLine)
        TextBox2.SelectionStart = TextBox2.Text.Length
        TextBox2.SelectionLength = 0
        TextBox2.ScrollToCaret()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Builds a zero-padded "year-MM-dd HH:mm" string with no seconds. For example, month 3, day 5,
    ''' hour 9 and minute 7 append "-03-05 09:07". The padding keeps string order the same as time
    ''' order for four-digit years, which find_cfg relies on.
    ''' </summary>
    Private Function date2string(ByVal vdate As Date)
        Dim vstring As String = vdate.Year
        If vdate.Month < 10 Then
            vstring = vstring & "-0" & vdate.Month.ToString
        Else
            vstring = vstring & "-" & vdate.Month.ToString
        End If

        If vdate.Day < 10 Then
            vstring = vstring & "-0" & vdate.Day.ToString
        Else
            vstring = vstring & "-" & vdate.Day.ToString
        End If

        If vdate.Hour < 10 Then
            vstring = vstring & " 0" & vdate.Hour.ToString
        Else
            vstring = vstring & " " & vdate.Hour.ToString
        End If

        If vdate.Minute < 10 Then
            vstring = vstring & ":0" & vdate.Minute.ToString
        Else
            vstring = vstring & ":" & vdate.Minute.ToString
        End If

        Return vstring
    End Function

    ''' <summary>
    ''' Each line of the downloaded list is a rule. "reg|root|subkey|value" reads a registry value
    ''' as a candidate folder, and "path|template" tries the template on each usable drive. The
    ''' first candidate that passes CheckGamePath goes into TextBox1 and ends the search with True.
    ''' Otherwise TextBox1 gets a message and the function returns False.
    ''' </summary>
    Private Function find_dnf()
        printf("下载DNF路径清单..." & vbNewLine)
        Dim vtemp As String = IO.Path.GetTempFileName
        If Internet.Download_File("aplication-dnf-path", vtemp) = True Then
            Dim alldir_temp As String

            ' The list is read as UTF-16 (Encoding.Unicode) and split on CR LF, so blank lines
            ' come out as empty strings that the length test below skips.
            Dim folders() As String = Split(IO.File.ReadAllText(vtemp, System.Text.Encoding.Unicode), vbNewLine, -1, CompareMethod.Binary)
            For folders_i = 0 To folders.Length - 1
                Dim cmd_temp() As String
                Dim drives() As System.IO.DriveInfo
                printf("检索 " & folders(folders_i) & vbNewLine)

                If folders(folders_i).Length <> 0 Then
                    cmd_temp = Split(folders(folders_i), "|", -1, CompareMethod.Binary)
                    Select Case cmd_temp(0).ToLower
                        Case "reg"
                            ' Only four-part rules are used. A root other than hklm or hkcu, a
                            ' missing key, or a folder that fails the check moves on to the next
                            ' rule.
                            If cmd_temp.Length = 4 Then
                                Dim rootkey As Microsoft.Win32.RegistryKey
                                Dim subkey As Microsoft.Win32.RegistryKey

                                Select Case cmd_temp(1).ToLower
                                    Case "hklm"
                                        rootkey = My.Computer.Registry.LocalMachine
                                    Case "hkcu"
                                        rootkey = My.Computer.Registry.CurrentUser
                                    Case Else
                                        Continue For
                                End Select

                                subkey = rootkey.OpenSubKey(cmd_temp(2), False)

                                If subkey IsNot Nothing Then
                                    ' A missing value yields an empty string, which fails
                                    ' Directory.Exists inside CheckGamePath.
                                    alldir_temp = subkey.GetValue(cmd_temp(3), "").ToString
                                    subkey.Close()
                                    If CheckGamePath(alldir_temp) = True Then
                                        TextBox1.Text = alldir_temp
                                        printf("找到DNF安装路径" & vbNewLine)
                                        IO.File.Delete(vtemp)
                                        Return True
                                    Else
                                        Continue For
                                    End If
                                Else
                                    Continue For
                                End If
                            Else
                                Continue For
                            End If
                        Case "path"
                            If cmd_temp.Length = 2 Then
                                drives = System.IO.DriveInfo.GetDrives
                                For drv = 0 To drives.Length - 1
                                    ' Removable, CD-ROM and RAM drives are skipped, and Continue
                                    ' For here moves to the next drive, not the next rule. Fixed,
                                    ' Network and other types fall through, and the If below then
                                    ' drops Network drives.
                                    Select Case drives(drv).DriveType
                                        Case IO.DriveType.Removable
                                            Continue For
                                        Case IO.DriveType.Fixed
                                        Case IO.DriveType.Network
                                        Case IO.DriveType.CDRom
                                            Continue For
                                        Case IO.DriveType.Ram
                                            Continue For
                                        Case Else

                                    End Select

                                    If drives(drv).DriveType <> IO.DriveType.Network Then
                                        If drives(drv).IsReady = True Then
                                            ' The drive root replaces "$(driver)" and doubled
                                            ' backslashes collapse. For example, template
                                            ' "$(driver)\Games" on drive "C:\" becomes "C:\\Games"
                                            ' and then "C:\Games".
                                            alldir_temp = Replace(Replace(cmd_temp(1), "$(driver)", drives(drv).Name), "\\", "\")
                                            If CheckGamePath(alldir_temp) = True Then
                                                TextBox1.Text = alldir_temp
                                                printf("找到DNF安装路径" & vbNewLine)
                                                IO.File.Delete(vtemp)
                                                Return True
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Case Else

                    End Select
                End If
            Next
        Else
        End If
        printf("无法找到DNF安装路径，请手工指定游戏文件夹")
        TextBox1.Text = "无法找到DNF安装路径，请手工指定游戏文件夹"
        IO.File.Delete(vtemp)
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds ListBox1 and YunPatchData from the downloaded list, then sets the mode buttons.
    ''' With entries it selects "all" and preselects every item. With no entries, or on download
    ''' failure, it disables both apply modes and checks RadioButton5.
    ''' </summary>
    Private Function find_patch()
        printf("下载自定义补丁清单..." & vbNewLine)
        Dim filelist() As String
        ListBox1.Items.Clear()
        Dim vtemp As String = IO.Path.GetTempFileName
        If Internet.Download_File(Code.EDITING_YUN_USER & "-patch-list", vtemp) = True Then
            filelist = Split(IO.File.ReadAllText(vtemp), vbNewLine, -1, CompareMethod.Binary)

            ' The last split element (the text after the final line break) is not read as an
            ' entry. A list of n lines ending in a line break therefore yields n entries, and text
            ' with no line break gives an empty array.
            ReDim YunPatchData(filelist.Length - 2)
            For filelist_i = 0 To filelist.Length - 2
                Dim list_temp() As String

                list_temp = Split(filelist(filelist_i), PatchSPT, -1, CompareMethod.Binary)
                ' Lines without the separator are skipped, leaving that slot with an empty Name
                ' and File.
                If list_temp.Length < 2 Then Continue For

                YunPatchData(filelist_i).Name = list_temp(0)
                YunPatchData(filelist_i).File = list_temp(1)

                ListBox1.Items.Add(YunPatchData(filelist_i).Name)
                printf("找到补丁" & YunPatchData(filelist_i).Name & vbNewLine)
            Next

            ' A single split element means the list held no entries.
            If filelist.Length = 1 Then
                RadioButton3.Enabled = False
                RadioButton4.Enabled = False
                RadioButton5.Checked = True
            Else
                RadioButton3.Enabled = True
                RadioButton4.Enabled = True
                RadioButton3.Checked = True
                For l_i = 0 To ListBox1.Items.Count - 1
                    ListBox1.SelectedItems.Add(ListBox1.Items.Item(l_i))
                Next
            End If

            printf("自定义补丁清单获取成功" & vbNewLine)
            IO.File.Delete(vtemp)
            Return True
        Else
            printf("下载自定义补丁清单失败" & vbNewLine)
            RadioButton3.Enabled = False
            RadioButton4.Enabled = False
            RadioButton5.Checked = True
            IO.File.Delete(vtemp)
            Return False
        End If

    End Function
    ''' <summary>
    ''' The INI holds an [info] count plus sections [list0]..[listN-1], each giving name, update,
    ''' count, disk and key for one client patch. A non-numeric count leaves ListBox2 empty and
    ''' YunResData unchanged, yet the function still reports success.
    ''' </summary>
    Private Function find_res()
        Dim vtemp As String = IO.Path.GetTempFileName
        printf("下载客户端补丁清单..." & vbNewLine)

        If Internet.Download_File("resourcespath-list", vtemp) = True Then
            ListBox2.Items.Clear()
            If IsNumeric(Code.ReadINI(vtemp, "info", "count", "", 256)) = True Then
                Dim lnum As Integer = CInt(Code.ReadINI(vtemp, "info", "count", "", 256))
                ' A count of 0 gives an empty array, so nothing is listed.
                ReDim YunResData(lnum - 1)
                For list_i = 0 To lnum - 1
                    YunResData(list_i).Name = Code.ReadINI(vtemp, "list" & list_i.ToString, "name", "", 256)
                    YunResData(list_i).Update = Code.ReadINI(vtemp, "list" & list_i.ToString, "update", "", 256)
                    YunResData(list_i).Count = Code.ReadINI(vtemp, "list" & list_i.ToString, "count", "", 256)
                    YunResData(list_i).Disk = Code.ReadINI(vtemp, "list" & list_i.ToString, "disk", "", 256)
                    YunResData(list_i).Key = Code.ReadINI(vtemp, "list" & list_i.ToString, "key", "", 256)
                    printf("找到补丁" & YunResData(list_i).Name & vbNewLine)
                    ListBox2.Items.Add(YunResData(list_i).Name)
                Next
            End If
            IO.File.Delete(vtemp)
            printf("客户端补丁清单获取成功" & vbNewLine)
            ' Defaults to partial mode with nothing selected, so client patches are only applied
            ' after the user picks them or chooses "all".
            RadioButton7.Checked = True
            Return True
        Else
            printf("下载客户端补丁失败" & vbNewLine)
            IO.File.Delete(vtemp)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Shows the local config's last-write time in Label3 and the cloud stamp in Label2. It then
    ''' checks download (RadioButton9) when the cloud copy compares newer or no local file exists,
    ''' and skip (RadioButton10) otherwise. Any download or parse failure disables the download
    ''' option and forces skip.
    ''' </summary>
    Private Function find_cfg()
        Dim localdatetime As DateTime
        printf("获取配置文件信息..." & vbNewLine)
        ' When the file is missing, localdatetime keeps its default value (year 1) and
        ' RadioButton9 is preselected.
        If IO.File.Exists(localfile) = True Then
            localdatetime = IO.File.GetLastWriteTime(localfile)
            Label3.Text = date2string(localdatetime)
        Else
            Label3.Text = "未找到本地数据"
            RadioButton9.Checked = True
        End If

        Dim vtemp As String = IO.Path.GetTempFileName
        If Internet.Download_File(Code.EDITING_YUN_USER & "-dnfcfg-update", vtemp) = True Then
            Dim fileconent As String
            Dim onlinedatetime As DateTime
            Dim datestr() As String
            fileconent = IO.File.ReadAllText(vtemp)
            Try
                ' The stamp is six comma-separated integers (year, month, day, hour, minute,
                ' second), as written by Button8. Too few parts or bad numbers throw and land in
                ' the Catch.
                datestr = fileconent.Split(",")
                onlinedatetime = New DateTime(CInt(datestr(0)), CInt(datestr(1)), CInt(datestr(2)), CInt(datestr(3)), CInt(datestr(4)), CInt(datestr(5)))
                Label2.Text = date2string(onlinedatetime)

                ' Compared to the minute, as the labels show them and a download stamps the local file.
                If date2string(onlinedatetime) > date2string(localdatetime) Then
                    RadioButton9.Checked = True
                Else
                    RadioButton10.Checked = True
                End If
            Catch ex As Exception
                printf("配置文件信息有误" & vbNewLine)
                Label2.Text = "未找到云端数据"
                IO.File.Delete(vtemp)
                RadioButton9.Enabled = False
                RadioButton10.Checked = True
                Return False
            End Try
        Else
            printf("下载配置文件信息失败" & vbNewLine)
            Label2.Text = "未找到云端数据"
            IO.File.Delete(vtemp)
            RadioButton9.Enabled = False
            RadioButton10.Checked = True
            Return False
        End If

        printf("配置文件信息获取成功" & vbNewLine)
        RadioButton9.Enabled = True
        IO.File.Delete(vtemp)
        Return True

    End Function

    ''' <summary>
    ''' Startup sequence, run once from Activated. Checking RadioButton1 fires its CheckedChanged
    ''' handler, which runs find_dnf. The patch lists and config stamp are then loaded in turn, each
    ''' logging its own result.
    ''' </summary>
    Private Sub init()
        TextBox2.Text = ""
        printf("初始化补丁管理器..." & vbNewLine)
        printf("检测DNF安装路径..." & vbNewLine)
        RadioButton1.Checked = True

        GroupBox2.Enabled = True

        printf("检测自定义补丁..." & vbNewLine)
        find_patch()
        printf("自定义补丁检测完毕" & vbNewLine)

        printf("检测客户端补丁..." & vbNewLine)
        find_res()
        printf("客户端补丁检测完毕" & vbNewLine)

        GroupBox6.Enabled = True
        printf("检测配置文件..." & vbNewLine)
        find_cfg()
        printf("配置文件检测完毕" & vbNewLine)

        printl()
    End Sub

    ''' <summary>
    ''' A folder counts only if it has subfolders named ImagePacks2 and SoundPacks, compared
    ''' case-insensitively. A missing folder returns False before any listing.
    ''' </summary>
    Private Function CheckGamePath(ByVal vpath As String) As Boolean
        Dim Dstemp() As System.IO.DirectoryInfo
        Dim countk As Integer = 0

        If IO.Directory.Exists(vpath) = False Then Return False

        Dstemp = New System.IO.DirectoryInfo(vpath).GetDirectories

        For i = 0 To Dstemp.Length - 1
            If Dstemp(i).Name.ToLower = "ImagePacks2".ToLower Then
                countk += 1
            End If
            If Dstemp(i).Name.ToLower = "SoundPacks".ToLower Then
                countk += 1
            End If
        Next

        If countk = 2 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Auto-detect mode runs find_dnf when selected and falls back to manual mode (RadioButton2) if
    ''' nothing is found.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            If find_dnf() = False Then
                RadioButton2.Checked = True
            End If
        End If
    End Sub
    Private Sub PatchForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If RunOnce = False Then
            init()
            RunOnce = True
        End If

    End Sub
    ''' <summary>
    ''' RunOnce is reset here so the next Activated runs init, and both action buttons start
    ''' enabled.
    ''' </summary>
    Private Sub PatchForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        RunOnce = False
        tThread = New System.Threading.Thread(AddressOf DownloadFile)
        SetButton(True)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        find_patch()
        printl()
    End Sub
    ''' <summary>
    ''' Reloads the list after the UserPatch dialog closes, so changes made there show up here.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        UserPatch.ShowDialog()
        find_patch()
        printl()
    End Sub
    ''' <summary>
    ''' "All" mode selects every entry. MultiSimple must be set before selections can be added.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            ListBox1.SelectionMode = SelectionMode.MultiSimple
            For l_i = 0 To ListBox1.Items.Count - 1
                ListBox1.SelectedItems.Add(ListBox1.Items.Item(l_i))
            Next
        End If
    End Sub
    ''' <summary>
    ''' "Partial" mode clears the selection so the user picks entries by clicking.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            ListBox1.SelectionMode = SelectionMode.MultiSimple
            ListBox1.SelectedItems.Clear()
        End If
    End Sub
    ''' <summary>
    ''' "Disabled" mode clears first, so no selection is left behind when the list stops accepting
    ''' one.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            ListBox1.SelectedItems.Clear()
            ListBox1.SelectionMode = SelectionMode.None
        End If
    End Sub

    ''' <summary>
    ''' Same three modes as RadioButton3 to RadioButton5, applied to the client patch list.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            ListBox2.SelectionMode = SelectionMode.MultiSimple
            For l_i = 0 To ListBox2.Items.Count - 1
                ListBox2.SelectedItems.Add(ListBox2.Items.Item(l_i))
            Next
        End If
    End Sub
    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked = True Then
            ListBox2.SelectionMode = SelectionMode.MultiSimple
            ListBox2.SelectedItems.Clear()
        End If
    End Sub
    Private Sub RadioButton8_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged
        If RadioButton8.Checked = True Then
            ListBox2.SelectedItems.Clear()
            ListBox2.SelectionMode = SelectionMode.None
        End If
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        find_res()
        printl()
    End Sub
    ''' <summary>
    ''' Reloads the client list after the GamePatch dialog closes.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        GamePatch.ShowDialog()
        find_res()
        printl()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        find_cfg()
        printl()
    End Sub
    ''' <summary>
    ''' Uploads the stamp file first, then the config itself, then reruns find_cfg so Label2 shows
    ''' the new cloud stamp.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If IO.File.Exists(localfile) = False Then
            MsgBox("本地配置文件未找到")
            Return
        End If

        If MsgBox("是否上传本地配置文件[DNF.CFG]？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim flastwritetime As DateTime
            Dim vmeta As String
            Dim vtemp As String
            printf("上传配置文件..." & vbNewLine)
            flastwritetime = IO.File.GetLastWriteTime(localfile)
            ' Uses the same six-field comma format that find_cfg parses. Values are not
            ' zero-padded, so month 3 is written as "3".
            vmeta = flastwritetime.Year.ToString & "," & flastwritetime.Month.ToString & "," & flastwritetime.Day.ToString & "," & flastwritetime.Hour.ToString & "," & flastwritetime.Minute.ToString & "," & flastwritetime.Second.ToString
            vtemp = IO.Path.GetTempFileName
            IO.File.WriteAllText(vtemp, vmeta)
            Internet.Send_File_To_OSS(vtemp, Code.EDITING_YUN_USER & "-dnfcfg-update")
            IO.File.Delete(vtemp)
            Internet.Send_File_To_OSS(localfile, Code.EDITING_YUN_USER & "-dnfcfg")
            printf("配置文件上传结束" & vbNewLine)
            find_cfg()
            printl()

        End If
    End Sub
    ''' <summary>
    ''' Label2 is converted to a Date. When it holds the no-cloud-data text the conversion throws,
    ''' and the Catch logs it.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Try
            Dim onlinedatetime As Date
            onlinedatetime = Label2.Text
            If MsgBox("是否下载云端配置文件[DNF.CFG]？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                printf("下载配置文件..." & vbNewLine)
                ' After download, the local file's write time is set to the cloud stamp, so the
                ' next find_cfg compares the two as equal and picks skip. The label has no
                ' seconds, so the stamp lands on second 0.
                If Internet.Download_File(Code.EDITING_YUN_USER & "-dnfcfg", localfile) = True Then IO.File.SetLastWriteTime(localfile, onlinedatetime) Else printf("下载配置文件失败" & vbNewLine)
                find_cfg()
                printl()
            End If
        Catch ex As Exception
            printf("云端配置文件未找到" & vbNewLine)
            printl()
        End Try
    End Sub

    ''' <summary>
    ''' Manual mode is selected whether or not the folder passes CheckGamePath. A failing folder
    ''' only logs a warning and stays in TextBox1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        printf("手工设置DNF安装路径..." & vbNewLine)
        Dim MySelectDir As New FolderBrowserDialog

        If MySelectDir.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = MySelectDir.SelectedPath
            If CheckGamePath(MySelectDir.SelectedPath) = True Then
                printf("设置成功" & vbNewLine)
                RadioButton2.Checked = True
                printl()
            Else
                printf("[警告]选定目录未包含DNF程序文件，建议重新设置或者使用自动查找" & vbNewLine)
                RadioButton2.Checked = True
                printl()
            End If
        Else
            printf("用户取消" & vbNewLine)
            printl()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' One-click deploy. Both action buttons are disabled and the folder in TextBox1 is checked: a
    ''' missing folder aborts, while a failed check only warns. Custom patches, client patches and
    ''' the config are then applied according to their mode buttons.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        SetButton(False)
        printl()
        printf("启用一件部署" & vbNewLine)

        '===DNF检查===
        printf("检测DNF安装路径...")
        Dim vpath As String = TextBox1.Text
        If IO.Directory.Exists(vpath) = True Then
            If CheckGamePath(vpath) = False Then
                printf("警告" & vbNewLine)
                printf("[警告]DNF安装路径疑似错误" & vbNewLine)
            Else
                printf("成功" & vbNewLine)
            End If
        Else
            printf("失败" & vbNewLine)
            printf("[失败]DNF安装路径不存在，请检查" & vbNewLine)
            SetButton(True)
            Exit Sub
        End If

        '===部署自定义补丁===
        printf("部署自定义补丁...")
        ' In "all" mode every item is reselected before applying, in case the user changed the
        ' selection since.
        If RadioButton3.Checked = True Then
            printf("全部应用" & vbNewLine)
            For l_i = 0 To ListBox1.Items.Count - 1
                ListBox1.SelectedItems.Add(ListBox1.Items.Item(l_i))
            Next
            patch_patch(vpath)
        ElseIf RadioButton4.Checked = True Then
            printf("部分应用" & vbNewLine)
            patch_patch(vpath)
        Else
            printf("禁用" & vbNewLine)
        End If

        '===部署客户端补丁===
        printf("部署客户端补丁...")
        If RadioButton6.Checked = True Then
            printf("全部应用" & vbNewLine)
            For l_i = 0 To ListBox2.Items.Count - 1
                ListBox2.SelectedItems.Add(ListBox2.Items.Item(l_i))
            Next
            ' patch_res only queues client patches and starts the worker thread. The steps below,
            ' including SetButton(True), run while downloads may still be in progress.
            patch_res(vpath)
        ElseIf RadioButton7.Checked = True Then
            printf("部分应用" & vbNewLine)
            patch_res(vpath)
        Else
            printf("禁用" & vbNewLine)
        End If

        '===部署配置文件===
        printf("部署配置文件...")
        If RadioButton9.Checked = True Then
            printf("下载" & vbNewLine)

            printf("下载配置文件..." & vbNewLine)
            ' Same download-and-restamp step as Button9, using the Label2 stamp.
            If Internet.Download_File(Code.EDITING_YUN_USER & "-dnfcfg", localfile) = True Then IO.File.SetLastWriteTime(localfile, CDate(Label2.Text)) Else printf("下载配置文件失败" & vbNewLine)
        Else
            printf("禁用" & vbNewLine)
        End If

        find_cfg()
        printl()

        SetButton(True)
    End Sub
    ''' <summary>
    ''' For each selected name, every YunPatchData entry with that Name is downloaded into
    ''' ImagePacks2 under its File name. IsInsideFolder is tested first, and AndAlso skips the
    ''' download when the target would fall outside ImagePacks2.
    ''' </summary>
    Private Sub patch_patch(ByVal vpath As String)
        Try
            For l_i = 0 To ListBox1.SelectedItems.Count - 1
                For j_i = 0 To YunPatchData.Length - 1
                    If YunPatchData(j_i).Name = ListBox1.SelectedItems.Item(l_i) Then
                        printf("应用补丁" & YunPatchData(j_i).Name & "...")
                        Dim vdest As String = vpath & "\ImagePacks2\" & YunPatchData(j_i).File
                        If IsInsideFolder(vpath & "\ImagePacks2", vdest) AndAlso Internet.Download_File(Code.EDITING_YUN_USER & "-patch-items-" & YunPatchData(j_i).File, vdest) = True Then
                            printf("成功" & vbNewLine)
                        Else
                            printf("失败" & vbNewLine)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            printf("自定义补丁过程错误:" & ex.Message & vbNewLine)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the ImagePacks2 file of each selected custom patch. Each deletion has its own Try,
    ''' so one failure is logged and the loop continues. File.Delete does not throw for a missing
    ''' file, so an absent patch logs as success.
    ''' </summary>
    Private Sub unpatch_patch(ByVal vpath As String)

        Try
            For l_i = 0 To ListBox1.SelectedItems.Count - 1
                For j_i = 0 To YunPatchData.Length - 1
                    If YunPatchData(j_i).Name = ListBox1.SelectedItems.Item(l_i) Then
                        printf("删除补丁" & YunPatchData(j_i).Name & "...")
                        Try
                            Dim vdest As String = vpath & "\ImagePacks2\" & YunPatchData(j_i).File
                            If IsInsideFolder(vpath & "\ImagePacks2", vdest) Then
                                IO.File.Delete(vdest)
                                printf("成功" & vbNewLine)
                            Else
                                printf("失败" & vbNewLine)
                            End If
                        Catch ex As Exception
                            printf("失败" & vbNewLine)
                            printf(ex.Message & vbNewLine)
                        End Try
                    End If
                Next
            Next
        Catch ex As Exception
            printf("自定义补丁过程错误:" & ex.Message & vbNewLine)
        End Try
    End Sub

    ''' <summary>
    ''' Queues matching YunResData entries into thread_ArrayList and starts a new worker running
    ''' DownloadFile. The destination folder is taken from TextBox1.
    ''' </summary>
    Private Sub patch_res(ByVal vpath As String)

        thread_ArrayList = New ArrayList
        thread_Dest_Directory = TextBox1.Text

        Try
            For l_i = 0 To ListBox2.SelectedItems.Count - 1
                For j_i = 0 To YunResData.Length - 1
                    If YunResData(j_i).Name = ListBox2.SelectedItems.Item(l_i) Then
                        printf("获取补丁信息" & YunResData(j_i).Name & "... 成功" & vbNewLine)
                        printf("补丁名称:" & YunResData(j_i).Name & vbNewLine)
                        printf("更新时间:" & YunResData(j_i).Update & vbNewLine)
                        printf("补丁数量:" & YunResData(j_i).Count & vbNewLine)
                        printf("补丁大小:" & YunResData(j_i).Disk & vbNewLine)

                        printf("发送至下载队列" & vbNewLine)

                        thread_Dest_Directory = TextBox1.Text
                        thread_ArrayList.Add(YunResData(j_i))
                    End If
                Next
            Next

            ' No thread is started when nothing matched the selection.
            If thread_ArrayList.Count > 0 Then
                tThread = New System.Threading.Thread(AddressOf DownloadFile)
                tThread.Start()
            End If
        Catch ex As Exception
            printf("客户端补丁过程错误:" & ex.Message & vbNewLine)
        End Try
    End Sub
    ''' <summary>
    ''' For each selected client patch, deletes every file in ImagePacks2 and then in SoundPacks
    ''' whose name starts with the entry's Key. InStr returning 1 means a match at the first
    ''' character.
    ''' </summary>
    Private Sub unpatch_res(ByVal vpath As String)
        Try
            For l_i = 0 To ListBox2.SelectedItems.Count - 1
                For j_i = 0 To YunResData.Length - 1
                    If YunResData(j_i).Name = ListBox2.SelectedItems.Item(l_i) Then
                        printf("获取补丁信息" & YunResData(j_i).Name & "... 成功" & vbNewLine)
                        printf("补丁名称:" & YunResData(j_i).Name & vbNewLine)
                        printf("更新时间:" & YunResData(j_i).Update & vbNewLine)
                        printf("补丁数量:" & YunResData(j_i).Count & vbNewLine)
                        printf("补丁大小:" & YunResData(j_i).Disk & vbNewLine)

                        printf("准备删除补丁..." & vbNewLine)
                        Dim fileEntries As String() = IO.Directory.GetFiles(vpath & "\ImagePacks2")
                        For Each fileName As String In fileEntries
                            ' The empty-Key guard matters: InStr with an empty search string
                            ' returns 1, which would match every file in the folder.
                            If YunResData(j_i).Key <> "" AndAlso InStr(IO.Path.GetFileName(fileName), YunResData(j_i).Key) = 1 Then
                                Try
                                    printf("尝试删除" & IO.Path.GetFileName(fileName) & "...")
                                    IO.File.Delete(fileName)
                                    printf("成功" & vbNewLine)
                                Catch ex As Exception
                                    printf("失败" & vbNewLine)
                                    printf(ex.Message & vbNewLine)
                                End Try
                            End If
                        Next

                        ' If SoundPacks is absent, GetFiles throws and the outer Catch ends the
                        ' whole clearing pass.
                        fileEntries = IO.Directory.GetFiles(vpath & "\SoundPacks")
                        For Each fileName As String In fileEntries
                            If YunResData(j_i).Key <> "" AndAlso InStr(IO.Path.GetFileName(fileName), YunResData(j_i).Key) = 1 Then
                                Try
                                    printf("尝试删除" & IO.Path.GetFileName(fileName) & "...")
                                    IO.File.Delete(fileName)
                                    printf("成功" & vbNewLine)
                                Catch ex As Exception
                                    printf("失败" & vbNewLine)
                                    printf(ex.Message & vbNewLine)
                                End Try
                            End If
                        Next
                    End If
                Next
            Next
        Catch ex As Exception
            printf("客户端补丁过程错误:" & ex.Message & vbNewLine)
        End Try
    End Sub

    ''' <summary>
    ''' One-click clear. It runs the same path check and mode handling as Button6 but calls the
    ''' unpatch methods synchronously, then logs the elapsed whole seconds from DateDiff. The config
    ''' step only logs that it is unavailable.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        SetButton(False)

        Dim starttime As DateTime = Now
        printl()
        printf("启用一件清除" & vbNewLine)
        '===DNF检查===

        printf("检测DNF安装路径...")
        Dim vpath As String = TextBox1.Text
        If IO.Directory.Exists(vpath) = True Then
            If CheckGamePath(vpath) = False Then
                printf("警告" & vbNewLine)
                printf("[警告]DNF安装路径疑似错误" & vbNewLine)
            Else
                printf("成功" & vbNewLine)
            End If
        Else
            printf("失败" & vbNewLine)
            printf("[失败]DNF安装路径不存在，请检查" & vbNewLine)
            SetButton(True)
            Exit Sub
        End If

        '===清除自定义补丁===
        printf("清除自定义补丁...")
        If RadioButton3.Checked = True Then
            printf("全部应用" & vbNewLine)
            For l_i = 0 To ListBox1.Items.Count - 1
                ListBox1.SelectedItems.Add(ListBox1.Items.Item(l_i))
            Next
            unpatch_patch(vpath)
        ElseIf RadioButton4.Checked = True Then
            printf("部分应用" & vbNewLine)
            unpatch_patch(vpath)
        Else
            printf("禁用" & vbNewLine)
        End If

        '===清除客户端补丁===
        printf("清除客户端补丁...")
        If RadioButton6.Checked = True Then
            printf("全部应用" & vbNewLine)
            For l_i = 0 To ListBox2.Items.Count - 1
                ListBox2.SelectedItems.Add(ListBox2.Items.Item(l_i))
            Next
            unpatch_res(vpath)
        ElseIf RadioButton7.Checked = True Then
            printf("部分应用" & vbNewLine)
            unpatch_res(vpath)
        Else
            printf("禁用" & vbNewLine)
        End If

        '===清除配置文件===
        printf("清除配置文件...不可用")
        Dim endtime As DateTime = Now

        printf("清除结束" & vbNewLine)
        printf("累计耗时:" & DateDiff("s", starttime, endtime).ToString & "秒" & vbNewLine)
        printl()

        SetButton(True)
    End Sub
    ''' <summary>
    ''' Enables or disables the deploy and clear buttons together.
    ''' </summary>
    Private Sub SetButton(ByVal vEnabled As Boolean)
        Button6.Enabled = vEnabled
        Button7.Enabled = vEnabled
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. For each queued entry it downloads a manifest from
    ''' Internet.OSS_URL plus Key plus "/detail", then downloads every listed file into the game
    ''' folder. All log output goes through Me.Invoke because TextBox2 belongs to the UI thread.
    ''' </summary>
    Private Sub DownloadFile()
        Dim resinfo() As String
        ' One temp file is reused for every manifest, and the overwrite flag on each download
        ' replaces the previous one.
        Dim vtemp As String = IO.Path.GetTempFileName

        For Each i As GamePatch.Yunres_type In thread_ArrayList
            Me.Invoke(New invoker_string(AddressOf printf), "下载清单文件" & vbNewLine)

            Try
                ' The arguments after the destination are user name, password, show-UI, a 60000 ms
                ' timeout and overwrite. A failed manifest download skips that entry.
                My.Computer.Network.DownloadFile(Internet.OSS_URL & i.Key & "/detail", vtemp, Nothing, Nothing, False, 60000, True)
            Catch ex As Exception
                MsgBox("配置错误，请联系管理员")
                Continue For
            End Try

            Me.Invoke(New invoker_string(AddressOf printf), "解析清单" & vbNewLine)

            Dim z_i As Integer = 0
            For Each line As String In IO.File.ReadAllLines(vtemp)
                resinfo = Split(line, "|", -1, CompareMethod.Binary)

                ' Manifest lines are "base|subfolder|filename", and other shapes are ignored and
                ' not counted. z_i counts processed files and is shown against the entry's Count
                ' from the list INI, for example "[3/40]".
                If resinfo.Length = 3 Then
                    z_i += 1
                    Me.Invoke(New invoker_string(AddressOf printf), "[" & z_i.ToString & "/" & i.Count & "]下载文件[" & resinfo(2) & "]" & vbNewLine)
                    ' The target is gameFolder\subfolder\filename and the source is
                    ' base/Key/filename. IsInsideFolder rejects any target that resolves outside
                    ' the game folder.
                    Dim vdest As String = thread_Dest_Directory & "\" & resinfo(1) & "\" & resinfo(2)
                    If IsInsideFolder(thread_Dest_Directory, vdest) Then
                        Try
                            My.Computer.Network.DownloadFile(resinfo(0) & "/" & i.Key & "/" & resinfo(2), vdest, Nothing, Nothing, False, 60000, True)
                        Catch ex As Net.WebException
                            Me.Invoke(New invoker_string(AddressOf printf), "失败" & vbNewLine)
                        End Try
                    Else
                        Me.Invoke(New invoker_string(AddressOf printf), "失败" & vbNewLine)
                    End If
                End If
            Next
        Next
        IO.File.Delete(vtemp)

        Me.Invoke(New invoker_string(AddressOf printf), "下载结束" & vbNewLine)


    End Sub

    ''' <summary>
    ''' Both paths are made absolute, so ".." segments are resolved. The base gets exactly one
    ''' trailing separator, so "...\ImagePacks2x\a" does not match base "...\ImagePacks2". The
    ''' comparison ignores case, and a path GetFullPath rejects returns False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal vbase As String, ByVal vfile As String) As Boolean
        Try
            Dim fullBase As String = IO.Path.GetFullPath(vbase).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Dim fullFile As String = IO.Path.GetFullPath(vfile)
            Return fullFile.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stops a running download when the form closes. Load assigns tThread, so the IsAlive test has
    ''' an object even if no download ran.
    ''' </summary>
    Private Sub PatchForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If tThread.IsAlive Then
            tThread.Abort()
        End If
    End Sub
End Class
