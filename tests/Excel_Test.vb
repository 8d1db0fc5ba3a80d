''' <summary>
''' Opening the ledger in the sheet writes every column but the ID to the sheet file. The handler
''' checks this, edits the level and the name in the file, and closes the dialog with OK, after
''' which the role and the main list carry the edits.
''' </summary>
Public Class Excel_Test
    Inherits Program_Test

    <Fact>
    Public Sub Edits_In_The_Sheet_Come_Back_Into_The_Roles()
        IO.File.WriteAllLines(Code.Role_File, {"ID	职业	等级	名称	武器", "1	剑魂	60	小明	光剑"})
        Dim Main As MainForm = Start_Main()
        Main.角色台账ToolStripMenuItem.PerformClick()
        Dim Sheet As String = Microsoft.Office.Interop.Excel.Application.Sheet_File
        Dim Edit_Sheet As Action(Of Form) =
            Sub(Dialog)
                Assert.Equal({"职业	等级	名称	武器", "剑魂	60	小明	光剑"}, IO.File.ReadAllLines(Sheet))
                IO.File.WriteAllLines(Sheet, {"职业	等级	名称	武器", "剑魂	61	小刚	光剑"})
                Dialog.DialogResult = DialogResult.OK
            End Sub
        Answer(DialogResult.Yes, DialogResult.OK, Edit_Sheet)
        Open_Form(Of RoleEditForm).使用Excel编辑数据ToolStripMenuItem.PerformClick()

        Assert.Equal("小刚", Code.vData_Role(0).Name)
        Assert.Equal(61, Code.vData_Role(0).Lv)
        Assert.Equal({"01|61|剑魂|小刚"}, Main.ListBox1.Items.Cast(Of String))
    End Sub
End Class
