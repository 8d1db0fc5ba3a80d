''' <summary>
''' The first test loads roles with an extra column and a trailing empty field, plus one future and
''' one past task. It checks the list texts, with IDs padded to two digits and "已过期" for the past
''' task, and that each menu item leaves its window visible. The second test adds a role, a "武器"
''' column, the shortcut "1,武器,W", a column binding, a moved ledger and a task, then closes and
''' restarts the main window. It checks that all of these came back, with the binding at title index
''' 4; Application.DoEvents after each Close lets the pending closing messages run before the next
''' step.
''' </summary>
Public Class MainForm_Test
    Inherits Program_Test

    <Fact>
    Public Sub Start_Lists_Roles_And_Tasks_And_Opens_Each_Window()
        IO.File.WriteAllLines(Code.Role_File, {"ID	职业	等级	名称	武器", "3	剑魂	60	小明	", "12	鬼泣	55	小红	短剑"})
        IO.File.WriteAllLines(Code.Alarm_File, {"周常	打团	2019-01-01	2099-01-01", "旧任务		2019-01-01	2019-02-01"})
        Dim Main As MainForm = Start_Main()

        Assert.Equal({"03|60|剑魂|小明", "12|55|鬼泣|小红"}, Main.ListBox1.Items.Cast(Of String))
        Assert.Matches("^周常\[\d+天\]$", Main.ListBox2.Items(0))
        Assert.Equal("旧任务[已过期]", Main.ListBox2.Items(1))

        Main.角色台账ToolStripMenuItem.PerformClick()
        Main.数据查看器ToolStripMenuItem.PerformClick()
        Main.每日任务ToolStripMenuItem.PerformClick()
        Main.补丁管理器ToolStripMenuItem.PerformClick()
        Assert.True(Open_Form(Of RoleEditForm).Visible And Open_Form(Of D_N_F多号管理器.DataView).Visible And Open_Form(Of AlarmForm).Visible And Open_Form(Of PatchForm).Visible)
    End Sub

    <Fact>
    Public Sub Changes_And_Window_Places_Are_There_After_A_Restart()
        Dim Main As MainForm = Start_Main()
        Main.角色台账ToolStripMenuItem.PerformClick()
        Dim Ledger As RoleEditForm = Open_Form(Of RoleEditForm)()
        Ledger.新增角色ToolStripMenuItem.PerformClick()
        Answer("武器")
        Ledger.新增数据列ToolStripMenuItem.PerformClick()
        Answer("1,武器,W")
        Ledger.设置快捷键ToolStripMenuItem.PerformClick()
        Answer("武器", DialogResult.OK)
        Ledger.绑定列ToolStripMenuItem.PerformClick()
        Ledger.SetBounds(40, 50, 500, 400)
        Ledger.Close()
        Application.DoEvents()
        Main.每日任务ToolStripMenuItem.PerformClick()
        Answer("周常", "打团", "20190101", "2099-01-01")
        Open_Form(Of AlarmForm).添加任务ToolStripMenuItem.PerformClick()
        Main.Close()
        Application.DoEvents()

        Main = Start_Main()
        Assert.Equal({"01|0||"}, Main.ListBox1.Items.Cast(Of String))
        Assert.Matches("^周常\[\d+天\]$", Main.ListBox2.Items(0))
        Assert.Equal({"ID", "职业", "等级", "名称", "武器"}, Code.vData_Title)
        Assert.Equal(4, Code.vData_Shortcut)
        Main.角色台账ToolStripMenuItem.PerformClick()
        Ledger = Open_Form(Of RoleEditForm)()
        Assert.Equal(New Rectangle(40, 50, 500, 400), Ledger.Bounds)
        Assert.Equal("武器", Ledger.快捷1ToolStripMenuItem.Text)
        Assert.Equal(Keys.Control Or Keys.W, Ledger.快捷1ToolStripMenuItem.ShortcutKeys)
    End Sub
End Class
