''' <summary>
''' The main window. On load it reads all saved data and its last place, then fills the role and
''' task lists; Load_Data must come first because the Show calls read the lists it fills. On close
''' it saves its place and all data, and each menu item shows one of RoleEditForm, DataView,
''' AlarmForm and PatchForm.
''' </summary>
Public Class MainForm
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Load_Data()
        Load_Form_Info(Me)
        Show_Role_List()
        Show_Alarm_List()
    End Sub

    Private Sub MainForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Save_Form_Info(Me)
        Save_Data()
    End Sub

    Private Sub 角色台账ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 角色台账ToolStripMenuItem.Click
        RoleEditForm.Show()
    End Sub

    Private Sub 数据查看器ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 数据查看器ToolStripMenuItem.Click
        DataView.Show()
    End Sub

    Private Sub 每日任务ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 每日任务ToolStripMenuItem.Click
        AlarmForm.Show()
    End Sub

    Private Sub 补丁管理器ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 补丁管理器ToolStripMenuItem.Click
        PatchForm.Show()
    End Sub
End Class
