''' <summary>
''' Loads two roles, two equipment items and three holdings, one of them naming role 9, which no
''' role has, and checks DataView's grid through its search box. Keywords match the text itself,
''' full pinyin ignoring case ("DuanJian"), or initials with the count ("gq 3"), while keywords of
''' two different roles match nothing. Wait_For polls until the grid shows the expected names.
''' </summary>
Public Class DataView_Test
    Inherits Program_Test

    <Fact>
    Public Sub Keywords_Match_Text_Full_Pinyin_Or_Initials()
        IO.File.WriteAllLines(Code.Role_File, {"ID	职业	等级	名称", "1	剑魂	60	小明", "2	鬼泣	55	小红"})
        IO.File.WriteAllLines(Code.Equip_File, {"1	光剑	60	光之套	武器	主手	副本", "2	短剑	55	暗之套	武器	主手	商店"})
        IO.File.WriteAllLines(Code.Data_File, {"1	1	1", "2	2	3", "9	1	1"})
        Start_Main().数据查看器ToolStripMenuItem.PerformClick()
        Dim View As D_N_F多号管理器.DataView = Open_Form(Of D_N_F多号管理器.DataView)()
        Dim Equip_Names As Func(Of String) = Function() String.Join(",", View.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(Row) Row.Cells("Equip_Name").Value))
        ' The holding of role 9, which does not exist, is left out.
        Assert.Equal("光剑,短剑", Equip_Names())

        View.TextBox1.Text = "光剑"
        Wait_For(Function() Equip_Names() = "光剑")
        View.TextBox1.Text = "DuanJian"
        Wait_For(Function() Equip_Names() = "短剑")
        View.TextBox1.Text = "gq 3"
        Wait_For(Function() Equip_Names() = "短剑")
        View.TextBox1.Text = "gq 小明"
        Wait_For(Function() Equip_Names() = "")
        View.TextBox1.Text = ""
        Wait_For(Function() Equip_Names() = "光剑,短剑")
    End Sub
End Class
