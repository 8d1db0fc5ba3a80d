''' <summary>
''' Keeps the cloud user's custom-patch list in the cloud storage. On load it downloads the list
''' named after Code.EDITING_YUN_USER, keeps the lines holding the separator and shows their display
''' names. Adding uploads the chosen file first and appends a line only when that upload succeeded,
''' while deleting removes the selected lines. Both then upload the whole list again and refresh
''' ListBox1, whose item indices match PatchLines.
''' </summary>
Public Class UserPatch
    Private Const PatchSPT As String = "{PatchSplitFlag}"
    ' The lines of the cloud user's custom-patch list: display name, PatchSPT, file name.
    Private PatchLines As New List(Of String)

    Private Sub UserPatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PatchLines.Clear()
        Dim vtemp As String = IO.Path.GetTempFileName
        If Internet.Download_File(Code.EDITING_YUN_USER & "-patch-list", vtemp) = True Then
            For Each line As String In Split(IO.File.ReadAllText(vtemp), vbNewLine, -1, CompareMethod.Binary)
                ' Lines without the separator, such as the empty piece after the final vbNewLine,
                ' are dropped.
                If line.Contains(PatchSPT) Then PatchLines.Add(line)
            Next
        End If
        IO.File.Delete(vtemp)
        Show_List()
    End Sub

    Private Sub Show_List()
        ListBox1.Items.Clear()
        For Each line As String In PatchLines
            ' The display name is the text before the first separator, so
            ' "Skin{PatchSplitFlag}skin.npk" shows "Skin".
            ListBox1.Items.Add(Split(line, PatchSPT, -1, CompareMethod.Binary)(0))
        Next
    End Sub

    ''' <summary>
    ''' Writes the list, each line ending in vbNewLine as PatchForm's find_patch reads it, and
    ''' puts it into the cloud storage.
    ''' </summary>
    Private Sub Send_List()
        Dim vtemp As String = IO.Path.GetTempFileName
        IO.File.WriteAllText(vtemp, String.Concat(PatchLines.Select(Function(line) line & vbNewLine)))
        Internet.Send_File_To_OSS(vtemp, Code.EDITING_YUN_USER & "-patch-list")
        IO.File.Delete(vtemp)
        Show_List()
    End Sub

    '添加
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
        Dim vfile As String = IO.Path.GetFileName(OpenFileDialog1.FileName)
        Dim vname As String = InputBox("输入补丁名称", , IO.Path.GetFileNameWithoutExtension(vfile)).Trim
        If vname = "" Then Exit Sub
        If Internet.Send_File_To_OSS(OpenFileDialog1.FileName, Code.EDITING_YUN_USER & "-patch-items-" & vfile) = False Then
            MsgBox("上传补丁失败")
            Exit Sub
        End If
        PatchLines.Add(vname & PatchSPT & vfile)
        Send_List()
    End Sub

    '删除
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Removing from the highest index down leaves each lower selected index pointing at its
        ' own line.
        For i = ListBox1.SelectedIndices.Count - 1 To 0 Step -1
            PatchLines.RemoveAt(ListBox1.SelectedIndices(i))
        Next
        Send_List()
    End Sub
End Class
