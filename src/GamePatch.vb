Imports System.IO
Imports System.Text
Imports System.Threading
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Public Class GamePatch
    ''' <summary>
    ''' Delegate types used with Me.Invoke so that the worker thread started in Button3_Click can
    ''' run PF on the UI thread. Only invoker_string is invoked in this class.
    ''' </summary>
    Public Delegate Sub invoker_string(vstr As String)
    Public Delegate Sub invoker_boolean(vbool As Boolean)

    ''' <summary>
    ''' One patch entry, read from a "listN" section of the resourcespath-list INI. Every field
    ''' stays as the raw string read, so Count and Disk are only displayed or echoed and never
    ''' parsed as numbers.
    ''' </summary>
    Structure Yunres_type
        Dim Name As String
        Dim Count As String
        Dim Disk As String
        Dim Update As String
        Dim Key As String
    End Structure

    ''' <summary>
    ''' Kept parallel to ListBox1.Items, so ListBox1.SelectedIndex is used directly as the index
    ''' into this array.
    ''' </summary>
    Dim rData() As Yunres_type
    Dim DnfPath As String
    ''' <summary>
    ''' Button3_Click copies the selected entry into these three fields before it starts the
    ''' download thread, and DownloadFile reads only these fields, not the form's controls.
    ''' </summary>
    Public thread_key As String
    Public thread_Dest_Directory As String
    Public thread_Count As String


    ''' <summary>
    ''' Downloads a candidate list and returns the first candidate that CheckPath accepts, in file
    ''' order, or "" if none qualifies. Each line is either "reg|root|subkey|valueName" or
    ''' "path|template".
    ''' </summary>
    Private Function FindDNF() As String
        Dim vTmpFile As String = Path.GetTempFileName
        PF("Get aplication-dnf-path")
        If Download_File("aplication-dnf-path", vTmpFile) Then
            ' The list is read as UTF-16 and split on CR+LF, so a list saved in another encoding
            ' or with bare LF line endings would not parse into these fields.
            Dim vTmp As String = File.ReadAllText(vTmpFile, Encoding.Unicode)
            File.Delete(vTmpFile)
            Dim vLines() As String = Split(vTmp, vbNewLine)

            Dim vFields() As String
            Dim i As Integer
            Dim rootkey As Microsoft.Win32.RegistryKey
            Dim startdir As String
            Dim startdir_key As Microsoft.Win32.RegistryKey

            For i = 0 To vLines.Length - 1
                PF("Search " & vLines(i))
                If vLines(i).Length <> 0 Then
                    vFields = Split(vLines(i), "|")
                    Select Case vFields(0).ToLower
                        Case "reg"
                            ' Only well-formed lines with exactly four fields are tried. A root
                            ' other than hklm or hkcu skips to the next line.
                            If vFields.Length = 4 Then
                                Select Case vFields(1).ToLower
                                    Case "hklm"
                                        rootkey = My.Computer.Registry.LocalMachine
                                    Case "hkcu"
                                        rootkey = My.Computer.Registry.CurrentUser
                                    Case Else
                                        Continue For
                                End Select

                                startdir_key = rootkey.OpenSubKey(vFields(2), False)
                                If startdir_key IsNot Nothing Then
                                    ' A missing registry value yields "", which CheckPath rejects.
                                    ' Doubled backslashes stored in the value are collapsed first.
                                    startdir = Replace(startdir_key.GetValue(vFields(3), "").ToString, "\\", "\")
                                    startdir_key.Close()
                                    If CheckPath(startdir) = True Then
                                        Return startdir
                                    End If
                                End If
                            End If
                        ' The template is tried once per eligible drive, replacing $(driver) with
                        ' the drive root. For example, "$(driver)\Game\地下城与勇士" on C: becomes
                        ' "C:\\Game\地下城与勇士", which collapses to "C:\Game\地下城与勇士".
                        Case "path"
                            If vFields.Length = 2 Then
                                Dim mDrives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()
                                Dim j As Integer
                                For j = 0 To mDrives.Length - 1
                                    Select Case mDrives(j).DriveType
                                        ' Continue For inside this Select Case moves on to the
                                        ' next drive, not the next line.
                                        Case IO.DriveType.Removable, IO.DriveType.CDRom, IO.DriveType.Ram
                                            Continue For
                                        Case Else
                                    End Select
                                    ' Network drives are skipped only when DEBUG_MODE is true.
                                    If ((mDrives(j).DriveType = DriveType.Network) And DEBUG_MODE) Then
                                        Continue For
                                    End If

                                    If mDrives(j).IsReady Then
                                        startdir = Replace(Replace(vFields(1), "$(driver)", mDrives(j).Name), "\\", "\")
                                        If CheckPath(startdir) = True Then
                                            Return startdir
                                        End If
                                    End If
                                Next
                            End If
                    End Select
                End If
            Next

        Else
            ' The temp file is removed on this branch too, then the user is asked to pick the
            ' folder manually.
            File.Delete(vTmpFile)
            MsgBox("无法下载DNF路径清单，请手工指定DNF文件夹")
        End If
        Return ""
    End Function


    ''' <summary>
    ''' Loads the patch list first, then runs the slower drive and registry search only when the
    ''' current TextBox1 path fails CheckPath.
    ''' </summary>
    Private Sub GamePatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Button2_Click(Me, e)

        If CheckPath() = False Then
            Dim FoundPath As String = FindDNF()
            If FoundPath = "" Then
                Me.TextBox1.Text = "自动查找失败，请手工指定DNF文件夹"
            Else
                Me.TextBox1.Text = FoundPath
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the patch list. The INI has [info] count, then sections list0 to list(count-1),
    ''' each with name, update, count, disk and key.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim resourcespath_list_file As String = Path.GetTempFileName
        PF("Get resourcespath-list")
        If Download_File("resourcespath-list", resourcespath_list_file) Then
            Me.ListBox1.Items.Clear()
            ' A non-numeric count leaves the list box empty and rData unchanged. The temp file is
            ' still deleted before exiting.
            If Not IsNumeric(ReadINI(resourcespath_list_file, "info", "count", "", 256)) Then File.Delete(resourcespath_list_file) : Exit Sub
            Dim j As Integer = CInt(ReadINI(resourcespath_list_file, "info", "count", "", 256))
            ' A count of 0 gives an empty array, so no item is selected.
            ReDim rData(j - 1)
            Dim i As Integer
            For i = 0 To j - 1 Step 1
                rData(i).Name = ReadINI(resourcespath_list_file, "list" & i.ToString, "name", "", 256)
                rData(i).Update = ReadINI(resourcespath_list_file, "list" & i.ToString, "update", "", 256)
                rData(i).Count = ReadINI(resourcespath_list_file, "list" & i.ToString, "count", "", 256)
                rData(i).Disk = ReadINI(resourcespath_list_file, "list" & i.ToString, "disk", "", 256)
                rData(i).Key = ReadINI(resourcespath_list_file, "list" & i.ToString, "key", "", 256)
                Me.ListBox1.Items.Add(rData(i).Name)
            Next
            ' Setting SelectedIndex raises SelectedIndexChanged, which fills the detail boxes for
            ' the first entry.
            If Me.ListBox1.Items.Count > 0 Then Me.ListBox1.SelectedIndex = 0
        End If
        File.Delete(resourcespath_list_file)
    End Sub

    ''' <summary>
    ''' The sentinel default means "check TextBox1". The path passes if its last or second-to-last
    ''' component is the game folder name. So "D:\X\地下城与勇士\" passes through its trailing empty part,
    ''' and so does a direct subfolder of the game folder.
    ''' </summary>
    Private Function CheckPath(Optional vPath As String = "-VelteVan") As Boolean
        If vPath = "-VelteVan" Then
            vPath = Me.TextBox1.Text
        End If
        If vPath = "" Then
            Return False
        Else
            If Not Directory.Exists(vPath) Then
                Return False
            Else
                Dim vParts() As String = Split(Replace(vPath, "/", "\"), "\")
                If vParts.Length < 2 Then
                    Return False
                Else
                    If ((vParts(vParts.Length - 1).ToLower <> "地下城与勇士") And (vParts(vParts.Length - 2).ToLower <> "地下城与勇士")) Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' DoEvents lets the status label repaint while FindDNF and Button2_Click run long downloads on
    ''' the UI thread.
    ''' </summary>
    Sub PF(vStr As String)
        Me.Log.Text = vStr
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reopens the folder dialog after each invalid choice until the user picks an accepted folder
    ''' or cancels.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim OpenDnfPath As New FolderBrowserDialog
Select_new:
        Select Case OpenDnfPath.ShowDialog()
            Case Windows.Forms.DialogResult.OK
                If CheckPath(OpenDnfPath.SelectedPath) = True Then
                    Me.TextBox1.Text = OpenDnfPath.SelectedPath
                Else
                    MsgBox("游戏文件夹路径有误" & vbNewLine & "应为[DNF游戏目录]、文件夹名为[地下城与勇士]")
                    GoTo Select_new
                End If
        End Select
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 after Items.Clear, so the lookup into rData is skipped then.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        Me.TextBox2.Text = rData(ListBox1.SelectedIndex).Name
        Me.TextBox3.Text = rData(ListBox1.SelectedIndex).Update
        Me.TextBox4.Text = rData(ListBox1.SelectedIndex).Count
        Me.TextBox5.Text = rData(ListBox1.SelectedIndex).Disk & "mb"
    End Sub

    ''' <summary>
    ''' Requires SoundPacks and ImagePacks2 under the chosen folder, asks for confirmation, then
    ''' downloads on a separate thread. Exceptions thrown inside DownloadFile are not caught by this
    ''' Try, because they occur on that other thread.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            If ListBox1.SelectedItem Is Nothing Then
                MsgBox("未选择补丁")
                Exit Sub
            End If

            If (Not (Directory.Exists(Replace(TextBox1.Text & "\SoundPacks", "\\", "\"))) Or
                Not (Directory.Exists(Replace(TextBox1.Text & "\ImagePacks2", "\\", "\")))) Then
                MsgBox("DNF程序路径有误")
                Exit Sub
            End If
            DnfPath = TextBox1.Text

            If MsgBox("应用补丁[" & rData(ListBox1.SelectedIndex).Name & "]?" & vbNewLine & "补丁文件大小[" & rData(ListBox1.SelectedIndex).Disk & "mb]", vbYesNo) <> vbYes Then
                Exit Sub
            End If
            thread_key = rData(ListBox1.SelectedIndex).Key
            thread_Dest_Directory = DnfPath
            thread_Count = rData(ListBox1.SelectedIndex).Count
            Dim th As Thread = New Thread(New ThreadStart(AddressOf DownloadFile))
            th.Start()
        Catch ex As Exception
            PF("Error[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected patch by deleting top-level files in SoundPacks and ImagePacks2 whose
    ''' names start with the entry's Key.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            If ListBox1.SelectedItem Is Nothing Then
                MsgBox("未选择补丁")
                Exit Sub
            End If

            If (Not (Directory.Exists(Replace(TextBox1.Text & "\SoundPacks", "\\", "\"))) Or
                Not (Directory.Exists(Replace(TextBox1.Text & "\ImagePacks2", "\\", "\")))) Then
                MsgBox("DNF程序路径有误")
                Exit Sub
            End If
            DnfPath = TextBox1.Text

            If MsgBox("删除补丁[" & rData(ListBox1.SelectedIndex).Name & "]?" & vbNewLine & "补丁文件大小[" & rData(ListBox1.SelectedIndex).Disk & "mb]", vbYesNo) <> vbYes Then
                Exit Sub
            End If

            Dim vArray() As String = {
                (DnfPath & "\SoundPacks").Replace("\\", "\"),
                (DnfPath & "\ImagePacks2").Replace("\\", "\")
            }
            Dim i As Integer
            Dim sDir As String
            Dim sFiles() As String
            Dim sFile As String
            For i = 0 To vArray.Length - 1
                sDir = vArray(i)
                sFiles = Directory.GetFiles(sDir)
                For Each sFile In sFiles
                    ' InStr(...) = 1 means the key is a prefix of the file name. The empty-key
                    ' guard matters because InStr with an empty search string returns 1, which
                    ' would match and delete every file.
                    If rData(ListBox1.SelectedIndex).Key <> "" AndAlso InStr(Path.GetFileName(sFile), rData(ListBox1.SelectedIndex).Key) = 1 Then
                        PF("Unpatch " & sFile)
                        File.Delete(sFile)
                    End If
                Next
            Next
            PF("Unpatch OK")
        Catch ex As Exception
            PF("Error[" & ex.Message & "]")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread, and every status update goes through Me.Invoke. Each line of the
    ''' detail file is "base|subdir|file": it is saved to Dest\subdir\file and fetched from
    ''' base/key/file, overwriting any existing file, with a 60000 ms timeout.
    ''' </summary>
    Private Sub DownloadFile()
        Dim dcou As Integer = 0
        Dim vres_file_list As String = Path.GetTempFileName
        Me.Invoke(New invoker_string(AddressOf PF), "下载清单文件")
        Try
            My.Computer.Network.DownloadFile(OSS_URL & thread_key &
                                             "/detail", vres_file_list, Nothing, Nothing, False, 60000, True)
        Catch ex As Exception
            MsgBox("配置错误，请联系管理员")
            Exit Sub
        End Try

        Me.Invoke(New invoker_string(AddressOf PF), "解析清单")
        Dim line As String
        For Each line In File.ReadAllLines(vres_file_list)
            Dim str() As String
            str = Split(line, "|")
            ' Lines without exactly three fields are ignored and not counted. dcou is shown
            ' against the listed count, for example "[3/12]".
            If str.Length = 3 Then
                dcou += 1
                Me.Invoke(New invoker_string(AddressOf PF), "[" & dcou.ToString & "/" & thread_Count & "]下载文件[" & str(2) & "]")
                Dim vDest As String = thread_Dest_Directory & "\" & str(1) & "\" & str(2)
                ' Entries whose subdir or file name resolves outside the game folder, such as one
                ' containing "..", are skipped. They are still counted in dcou.
                If Not IsInsideFolder(thread_Dest_Directory, vDest) Then Continue For
                Try
                    My.Computer.Network.DownloadFile(str(0) & "/" & thread_key & "/" & str(2), vDest, Nothing, Nothing, False, 60000, True)
                Catch ex As Exception
                    Me.Invoke(New invoker_string(AddressOf PF), "Error[" & ex.Message & "]")
                    File.Delete(vres_file_list)
                    ' The first failed download stops the run, and the remaining entries are not
                    ' attempted.
                    Exit Sub
                End Try
            End If
        Next
        File.Delete(vres_file_list)
        Me.Invoke(New invoker_string(AddressOf PF), "下载结束")
    End Sub

    ''' <summary>
    ''' Adds exactly one trailing separator to the base so that a prefix match cannot cross a
    ''' sibling folder. For example, "C:\Game" becomes "C:\Game\", which rejects "C:\GameX\a". Paths
    ''' that GetFullPath cannot resolve return False.
    ''' </summary>
    Private Shared Function IsInsideFolder(baseDir As String, target As String) As Boolean
        Try
            Dim vRoot As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Return Path.GetFullPath(target).StartsWith(vRoot, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
