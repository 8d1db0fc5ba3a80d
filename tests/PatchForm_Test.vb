''' <summary>
''' Tests the patch manager window end to end against a Cloud server started for each test. The
''' constructor builds a temporary game folder with ImagePacks2 and SoundPacks, and points
''' LOCALAPPDATA at a temporary tree so that the config file lies under its LocalLow sibling. It
''' then fills Cloud with the path list, the client patch list, the per-key detail lists and the
''' user's patch list, config and config time. Open_Patch_Manager opens the window through the main
''' menu and waits for its first load to finish. Each test then changes Cloud keys, clicks buttons
''' and checks the log, the lists, the labels and the files. Any dialog a click opens is answered
''' through the base class's Answer queue, which is filled before that click.
''' </summary>
Public Class PatchForm_Test
    Inherits Program_Test
    Implements IClassFixture(Of Cloud.Server_Stop)

    ' The game is a host program: its stand-in is a folder named 地下城与勇士 with ImagePacks2 and SoundPacks.
    Private ReadOnly Game As String = IO.Path.Combine(IO.Path.GetTempPath(), "dnf-game-" & Guid.NewGuid.ToString("N"), "地下城与勇士")
    Private ReadOnly Config_File As String
    ''' <summary>
    ''' Set by Open_Patch_Manager, and Nothing in a test until it is called.
    ''' </summary>
    Private Patch_Manager As PatchForm

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(Game, "ImagePacks2"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Game, "SoundPacks"))
        Dim Local As String = IO.Path.Combine(IO.Path.GetTempPath(), "dnf-local-" & Guid.NewGuid.ToString("N"))
        ' Only this process sees the change, so each test's program looks for its config under its
        ' own temporary folder.
        Environment.SetEnvironmentVariable("LOCALAPPDATA", IO.Path.Combine(Local, "Local"))
        ' LocalLow sits beside the Local folder that LOCALAPPDATA now names; its folder is made
        ' here so a test can write the config at once.
        Config_File = IO.Path.Combine(Local, "LocalLow", "DNF", "DNF.cfg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Config_File))
        ' The settings name the cloud user tester, whose name begins every user key put below.
        IO.File.WriteAllLines(Code.Setting_File, {"[Setting]", "EDITING_YUN_USER=tester"})
        Cloud.Start()
        ' Written as UTF-16. The reg line names a key that is not there, so the path line decides:
        ' $(driver) is followed by the game path, with its leading slash dropped and backslashes
        ' in place of slashes, which the first test expects to come back as Game.
        Cloud.Put("aplication-dnf-path", "reg|hklm|SOFTWARE\nowhere|path" & vbCrLf & "path|$(driver)" & Game.TrimStart("/"c).Replace("/", "\") & vbCrLf, Text.Encoding.Unicode)
        ' One client patch, whose key voice selects the voice/detail list; the client patch window
        ' shows its update, count and disk as 2019-01-01, 2 and 1mb.
        Cloud.Put("resourcespath-list", "[info]" & vbCrLf & "count=1" & vbCrLf & "[list0]" & vbCrLf & "name=语音包" & vbCrLf & "update=2019-01-01" & vbCrLf & "count=2" & vbCrLf & "disk=1" & vbCrLf & "key=voice" & vbCrLf)
        ' Each line gives a base address, the game subfolder the file goes to and the file name,
        ' whose content is kept under voice/ and that name.
        Cloud.Put("voice/detail", "http://oss-dnf.example|SoundPacks|voice_a.npk" & vbCrLf & "http://oss-dnf.example|ImagePacks2|voice_b.npk" & vbCrLf)
        Cloud.Put("voice/voice_a.npk", "A")
        Cloud.Put("voice/voice_b.npk", "B")
        ' Display name and file name are split by the literal {PatchSplitFlag}; the file's content
        ' is kept under tester-patch-items- plus the file name.
        Cloud.Put("tester-patch-list", "界面补丁{PatchSplitFlag}ui.npk" & vbNewLine)
        Cloud.Put("tester-patch-items-ui.npk", "UI")
        Cloud.Put("tester-dnfcfg", "cloud config")
        ' Year, month, day, hour, minute and second; the window shows 2020-05-06 07:08, and deploy
        ' sets the config's write time to the minute, without the 9 seconds.
        Cloud.Put("tester-dnfcfg-update", "2020,5,6,7,8,9")
    End Sub

    ''' <summary>
    ''' Activation does the window's first load, and Xvfb has no window manager to raise it, so it
    ''' is raised by hand; the wait ends when the log reports the config check done.
    ''' </summary>
    Private Sub Open_Patch_Manager()
        Start_Main().补丁管理器ToolStripMenuItem.PerformClick()
        Patch_Manager = Open_Form(Of PatchForm)()
        Activate(Patch_Manager)
        Wait_For(Function() Patch_Manager.TextBox2.Text.Contains("配置文件检测完毕"))
    End Sub

    Private Function Game_File(ByVal Folder As String, ByVal Name As String) As String
        Dim File As String = IO.Path.Combine(Game, Folder, Name)
        ' Nothing when the file is absent, so a test can assert that a patch file was removed.
        Return If(IO.File.Exists(File), IO.File.ReadAllText(File), Nothing)
    End Function

    ''' <summary>
    ''' Serves any folder dialog the program opens, including one given a folder that is not the
    ''' game.
    ''' </summary>
    Private Function Choose_Folder(ByVal Folder As String) As Action(Of Form)
        Return Sub(Dialog)
                   ' The choice as a click in Mono's folder tree leaves it: its dialog's SelectedPath.
                   Dim Tree As TreeView = Dialog.Controls.OfType(Of TreeView).Single
                   CType(Tree.GetType.GetField("parentDialog", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Tree), FolderBrowserDialog).SelectedPath = Folder
                   Dialog.Controls.OfType(Of Button).Single(Function(Each_Button) Each_Button.Text = "OK").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub First_Activation_Finds_The_Game_And_Loads_The_Lists()
        ' A blank line after the entry must not become an empty list item.
        Cloud.Put("tester-patch-list", "界面补丁{PatchSplitFlag}ui.npk" & vbNewLine & vbNewLine)
        Open_Patch_Manager()
        ' The path built from the list comes back with backslashes, so it is compared after
        ' turning them into slashes.
        Assert.Equal(Game, Patch_Manager.TextBox1.Text.Replace("\", "/"))
        Assert.Equal({"界面补丁"}, Patch_Manager.ListBox1.Items.Cast(Of String))
        Assert.Equal({"语音包"}, Patch_Manager.ListBox2.Items.Cast(Of String))
        ' From tester-dnfcfg-update 2020,5,6,7,8,9, with the seconds dropped.
        Assert.Equal("2020-05-06 07:08", Patch_Manager.Label2.Text)
        ' No local config file has been written yet.
        Assert.Equal("未找到本地数据", Patch_Manager.Label3.Text)
        Assert.True(Patch_Manager.RadioButton9.Checked)
    End Sub

    <Fact>
    Public Sub A_Path_List_Without_The_Game_Asks_For_The_Folder()
        ' The list names only a path that does not exist, so no game folder is found.
        Cloud.Put("aplication-dnf-path", "path|$(driver)nowhere\地下城与勇士" & vbCrLf, Text.Encoding.Unicode)
        Open_Patch_Manager()
        Assert.Equal("无法找到DNF安装路径，请手工指定游戏文件夹", Patch_Manager.TextBox1.Text)
        Assert.True(Patch_Manager.RadioButton2.Checked)
    End Sub

    <Fact>
    Public Sub The_Game_Folder_Is_Chosen_By_Hand()
        ' With an empty path list the game is not found, and Button1 then opens the folder dialog
        ' that is answered with Game.
        Cloud.Put("aplication-dnf-path", "", Text.Encoding.Unicode)
        Open_Patch_Manager()
        Answer(Choose_Folder(Game))
        Patch_Manager.Button1.PerformClick()
        ' Compared as it is, since the chosen path is Game itself and is not built from the list.
        Assert.Equal(Game, Patch_Manager.TextBox1.Text)
        Assert.True(Patch_Manager.RadioButton2.Checked)
        Assert.Contains("设置成功", Patch_Manager.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub Refresh_Buttons_Reload_The_Three_Lists()
        Open_Patch_Manager()
        ' The new values are put after the first load, so the lists can only show them through the
        ' refresh buttons.
        Cloud.Put("tester-patch-list", "界面补丁{PatchSplitFlag}ui.npk" & vbNewLine & "字体补丁{PatchSplitFlag}font.npk" & vbNewLine)
        ' Entries holding only a name are enough for ListBox2.
        Cloud.Put("resourcespath-list", "[info]" & vbCrLf & "count=2" & vbCrLf & "[list0]" & vbCrLf & "name=语音包" & vbCrLf & "[list1]" & vbCrLf & "name=字体包" & vbCrLf)
        Cloud.Put("tester-dnfcfg-update", "2022,1,2,3,4,5")
        Patch_Manager.Button2.PerformClick()
        Patch_Manager.Button5.PerformClick()
        Patch_Manager.Button10.PerformClick()
        Assert.Equal({"界面补丁", "字体补丁"}, Patch_Manager.ListBox1.Items.Cast(Of String))
        Assert.Equal({"语音包", "字体包"}, Patch_Manager.ListBox2.Items.Cast(Of String))
        Assert.Equal("2022-01-02 03:04", Patch_Manager.Label2.Text)
    End Sub

    <Fact>
    Public Sub Deploy_Puts_Patches_And_Config_In_Place()
        Open_Patch_Manager()
        Patch_Manager.RadioButton6.Checked = True
        Patch_Manager.Button6.PerformClick()
        ' The custom patch and the config are in place when the click returns, while the client
        ' patch files come from a background download, hence the wait below.
        Assert.Equal("UI", Game_File("ImagePacks2", "ui.npk"))
        Assert.Equal("cloud config", IO.File.ReadAllText(Config_File))
        Assert.Equal(New Date(2020, 5, 6, 7, 8, 0), IO.File.GetLastWriteTime(Config_File))
        Wait_For(Function() Patch_Manager.TextBox2.Text.Contains("下载结束"))
        Assert.Equal("A", Game_File("SoundPacks", "voice_a.npk"))
        Assert.Equal("B", Game_File("ImagePacks2", "voice_b.npk"))
    End Sub

    <Fact>
    Public Sub Deploy_Goes_On_Past_A_Missing_Patch_List_Or_File()
        ' The first entry's key font has no font/detail in Cloud, so its list cannot be read, and
        ' the second entry must still be deployed.
        Cloud.Put("resourcespath-list", "[info]" & vbCrLf & "count=2" & vbCrLf & "[list0]" & vbCrLf & "name=字体包" & vbCrLf & "key=font" & vbCrLf & "[list1]" & vbCrLf & "name=语音包" & vbCrLf & "key=voice" & vbCrLf)
        ' missing.npk is not in Cloud, so its download fails before the two files that are there.
        Cloud.Put("voice/detail", "http://oss-dnf.example|SoundPacks|missing.npk" & vbCrLf & "http://oss-dnf.example|SoundPacks|voice_a.npk" & vbCrLf & "http://oss-dnf.example|ImagePacks2|voice_b.npk" & vbCrLf)
        Open_Patch_Manager()
        Patch_Manager.RadioButton6.Checked = True
        ' The download thread shows the message while this thread still writes the log. Mono's X11
        ' driver can hang when the log scrolls meanwhile, so it is made tall enough not to scroll.
        Patch_Manager.TextBox2.Clear()
        Patch_Manager.TextBox2.Height = 2000
        ' The message is answered once 一键部署 has checked the config, its last step, so that the
        ' download thread's lines after it are not mixed with its own.
        Answer(Function(Dialog As Form) Patch_Manager.TextBox2.Text.Contains("配置文件信息获取成功"), DialogResult.OK)
        Patch_Manager.Button6.PerformClick()
        Wait_For(Function() Patch_Manager.TextBox2.Text.Contains("下载结束"))
        ' The failure is logged on the line after the file's name, and the files listed after it
        ' still arrive.
        Assert.Contains("下载文件[missing.npk]" & vbNewLine & "失败", Patch_Manager.TextBox2.Text)
        Assert.Equal("A", Game_File("SoundPacks", "voice_a.npk"))
        Assert.Equal("B", Game_File("ImagePacks2", "voice_b.npk"))
    End Sub

    ' A client patch without a key, the first in the list, names no file of the game.
    Private Const List_With_A_Keyless_Patch As String = "[info]" & vbCrLf & "count=2" & vbCrLf & "[list0]" & vbCrLf & "name=字体包" & vbCrLf & "[list1]" & vbCrLf & "name=语音包" & vbCrLf & "key=voice" & vbCrLf

    <Fact>
    Public Sub Clear_Removes_The_Patch_Files()
        ' ui.npk comes from the custom list and voice_a and voice_b from voice/detail, while no
        ' list names other.npk in either folder.
        For Each Name As String In {"ImagePacks2/ui.npk", "ImagePacks2/voice_b.npk", "SoundPacks/voice_a.npk", "ImagePacks2/other.npk", "SoundPacks/other.npk"}
            IO.File.WriteAllText(IO.Path.Combine(Game, Name), "old")
        Next
        ' The keyless entry comes first, so clearing must go past it to reach the voice files.
        Cloud.Put("resourcespath-list", List_With_A_Keyless_Patch)
        Open_Patch_Manager()
        Patch_Manager.RadioButton6.Checked = True
        Patch_Manager.Button7.PerformClick()
        Assert.Null(Game_File("ImagePacks2", "ui.npk"))
        Assert.Null(Game_File("ImagePacks2", "voice_b.npk"))
        Assert.Null(Game_File("SoundPacks", "voice_a.npk"))
        Assert.Equal("old", Game_File("ImagePacks2", "other.npk"))
        Assert.Equal("old", Game_File("SoundPacks", "other.npk"))
    End Sub

    <Fact>
    Public Sub Config_Goes_Up_And_Comes_Down_With_Its_Time()
        IO.File.WriteAllText(Config_File, "local config")
        ' A write time with seconds shows how upload and download treat them.
        IO.File.SetLastWriteTime(Config_File, New Date(2021, 3, 4, 5, 6, 7))
        Open_Patch_Manager()
        ' Answers the confirmation that Button8 asks for before uploading.
        Answer(DialogResult.Yes)
        Patch_Manager.Button8.PerformClick()
        Assert.Equal("local config", Cloud.Read("tester-dnfcfg"))
        ' The uploaded time keeps its seconds, while the label still shows it only to the minute.
        Assert.Equal("2021,3,4,5,6,7", Cloud.Read("tester-dnfcfg-update"))
        Assert.Equal("2021-03-04 05:06", Patch_Manager.Label2.Text)

        ' With the local file gone, the download must write it anew.
        IO.File.Delete(Config_File)
        Answer(DialogResult.Yes)
        Patch_Manager.Button9.PerformClick()
        Assert.Equal("local config", IO.File.ReadAllText(Config_File))
        ' The download sets the write time from the cloud value without its seconds, so 05:06:07
        ' becomes 05:06:00.
        Assert.Equal(New Date(2021, 3, 4, 5, 6, 0), IO.File.GetLastWriteTime(Config_File))

        ' A download that fails leaves the local file as it was.
        IO.File.Delete(IO.Path.Combine(Cloud.Folder, "tester-dnfcfg"))
        Answer(DialogResult.Yes)
        Patch_Manager.Button9.PerformClick()
        Assert.Equal("local config", IO.File.ReadAllText(Config_File))
    End Sub

    <Fact>
    Public Sub Custom_Patches_Are_Added_And_Removed_In_UserPatch()
        ' A unique name, since the file name also becomes part of its cloud key.
        Dim Patch_File As String = IO.Path.Combine(IO.Path.GetTempPath(), "skin" & Guid.NewGuid.ToString("N") & ".npk")
        IO.File.WriteAllText(Patch_File, "SKIN")
        Open_Patch_Manager()
        Dim Choose_File As Action(Of Form) =
            Sub(Dialog)
                ' The file dialog is reached through the UserPatch form that opened it, not
                ' through Dialog; its name box and open button are Mono's private fields.
                Dim Chooser As FileDialog = Application.OpenForms.OfType(Of UserPatch).Single.OpenFileDialog1
                CType(GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Chooser), ComboBox).Text = Patch_File
                CType(GetType(FileDialog).GetField("openSaveButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Chooser), Button).PerformClick()
            End Sub
        ' In order: press UserPatch's add button, pick the file in the dialog it opens, type the
        ' patch name into the InputBox, then close UserPatch so that Button3's click returns.
        Answer(Sub(Dialog) CType(Dialog, UserPatch).Button1.PerformClick(), Choose_File, "皮肤补丁", Sub(Dialog) Dialog.Close())
        Patch_Manager.Button3.PerformClick()
        ' The new patch follows the existing one, and its file content is uploaded under the
        ' file's name.
        Assert.Equal({"界面补丁", "皮肤补丁"}, Patch_Manager.ListBox1.Items.Cast(Of String))
        Assert.Equal("SKIN", Cloud.Read("tester-patch-items-" & IO.Path.GetFileName(Patch_File)))

        Answer(Sub(Dialog)
                   ' Index 0 is 界面补丁, which leaves only the new patch.
                   CType(Dialog, UserPatch).ListBox1.SelectedIndex = 0
                   CType(Dialog, UserPatch).Button2.PerformClick()
                   Dialog.Close()
               End Sub)
        Patch_Manager.Button3.PerformClick()
        Assert.Equal({"皮肤补丁"}, Patch_Manager.ListBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Client_Patch_Window_Shows_The_List_And_The_Game_Folder()
        Open_Patch_Manager()
        Dim Shown As String = Nothing
        Answer(Sub(Dialog)
                   With CType(Dialog, GamePatch)
                       ' TextBox1 is compared with slashes, as its path is built from the path
                       ' list.
                       Shown = String.Join("|", .TextBox1.Text.Replace("\", "/"), .ListBox1.Items(0), .TextBox2.Text, .TextBox3.Text, .TextBox4.Text, .TextBox5.Text)
                   End With
                   Dialog.Close()
               End Sub)
        Patch_Manager.Button4.PerformClick()
        ' disk=1 is shown as 1mb, while name, update and count appear as written in the list.
        Assert.Equal(Game & "|语音包|语音包|2019-01-01|2|1mb", Shown)
    End Sub

    <Fact>
    Public Sub Client_Patch_Is_Applied_In_The_Background()
        Open_Patch_Manager()
        ' The first apply is confirmed and held until the log reads 下载结束; then detail names only a
        ' missing file, and the second apply must end with an Error[ log line while the window
        ' stays open.
        Answer(Sub(Dialog) CType(Dialog, GamePatch).Button3.PerformClick(), DialogResult.Yes,
               Function(Dialog As Form) CType(Dialog, GamePatch).Log.Text = "下载结束",
               Sub(Dialog)
                   Cloud.Put("voice/detail", "http://oss-dnf.example|SoundPacks|missing.npk" & vbCrLf)
                   CType(Dialog, GamePatch).Button3.PerformClick()
               End Sub, DialogResult.Yes,
               Function(Dialog As Form) CType(Dialog, GamePatch).Log.Text.StartsWith("Error["),
               Sub(Dialog) Dialog.Close())
        Patch_Manager.Button4.PerformClick()
        ' Files from the first apply remain after the failed second one.
        Assert.Equal("A", Game_File("SoundPacks", "voice_a.npk"))
        Assert.Equal("B", Game_File("ImagePacks2", "voice_b.npk"))
    End Sub

    <Fact>
    Public Sub Client_Patch_Window_Takes_Only_A_Game_Folder()
        ' A folder beside the game but under another name, which the window refuses.
        Dim Other As String = IO.Path.Combine(IO.Path.GetDirectoryName(Game), "其他游戏")
        IO.Directory.CreateDirectory(Other)
        Open_Patch_Manager()
        Dim Chosen As String = Nothing
        ' After the refusal message is answered, the window opens the folder dialog again by
        ' itself, and that dialog takes Game.
        Answer(Sub(Dialog) CType(Dialog, GamePatch).Button1.PerformClick(), Choose_Folder(Other), DialogResult.OK, Choose_Folder(Game),
               Sub(Dialog)
                   Chosen = CType(Dialog, GamePatch).TextBox1.Text
                   Dialog.Close()
               End Sub)
        Patch_Manager.Button4.PerformClick()
        Assert.Equal(Game, Chosen)
    End Sub

    <Fact>
    Public Sub Client_Patch_Is_Deleted()
        For Each Name As String In {"ImagePacks2/voice_b.npk", "SoundPacks/voice_a.npk", "SoundPacks/other.npk"}
            IO.File.WriteAllText(IO.Path.Combine(Game, Name), "old")
        Next
        Cloud.Put("resourcespath-list", List_With_A_Keyless_Patch)
        Open_Patch_Manager()
        ' Each delete asks for confirmation; the second works on the keyed entry at index 1.
        Answer(Sub(Dialog) CType(Dialog, GamePatch).Button4.PerformClick(), DialogResult.Yes,
               Sub(Dialog)
                   CType(Dialog, GamePatch).ListBox1.SelectedIndex = 1
                   CType(Dialog, GamePatch).Button4.PerformClick()
               End Sub, DialogResult.Yes, Sub(Dialog) Dialog.Close())
        Patch_Manager.Button4.PerformClick()
        ' Only the files that voice/detail names are deleted.
        Assert.Null(Game_File("ImagePacks2", "voice_b.npk"))
        Assert.Null(Game_File("SoundPacks", "voice_a.npk"))
        Assert.Equal("old", Game_File("SoundPacks", "other.npk"))
    End Sub
End Class
