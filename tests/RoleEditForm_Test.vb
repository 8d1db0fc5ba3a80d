''' <summary>
''' Tests the role ledger window. Each test writes a tab-separated role file whose header holds ID,
''' class, level and name, followed by any extra columns, and opens the ledger from the main menu.
''' It then checks the lists in Code and the main form's list after menu clicks. Grid column 0 holds
''' Role, 1 Lv, 2 Name and 3 on the extra columns, each one below its index in vData_Title, which
''' starts with ID. Dialogs opened by a click are answered through Answer before that click.
''' </summary>
Public Class RoleEditForm_Test
    Inherits Program_Test

    Private Ledger As RoleEditForm

    Private Sub Open_Ledger(ParamArray Role_Lines() As String)
        IO.File.WriteAllLines(Code.Role_File, Role_Lines)
        Start_Main().角色台账ToolStripMenuItem.PerformClick()
        Ledger = Open_Form(Of RoleEditForm)()
    End Sub

    ''' <summary>
    ''' Arguments come in row and column pairs.
    ''' </summary>
    Private Sub Select_Cells(ParamArray Row_And_Column() As Integer)
        Ledger.DataGridView1.ClearSelection()
        For I As Integer = 0 To Row_And_Column.Length - 1 Step 2
            Ledger.DataGridView1.Rows(Row_And_Column(I)).Cells(Row_And_Column(I + 1)).Selected = True
        Next
    End Sub

    Private Function Column_Values(ByVal Column As Integer) As String
        ' Column 3 and above read ExData, so 3 gives ExData(0); the values of all roles are joined
        ' by commas, so two empty cells give a single comma.
        Return String.Join(",", Code.vData_Role.Select(Function(Role) If(Column < 3, {Role.Role, Role.Lv.ToString, Role.Name}(Column), Role.ExData(Column - 3))))
    End Function

    <Fact>
    Public Sub A_New_Role_Is_Edited_In_Its_Cells_And_Listed()
        Open_Ledger("ID	职业	等级	名称	武器", "1	剑魂	60	小明	光剑")
        Ledger.新增角色ToolStripMenuItem.PerformClick()
        ' The new role takes the next ID, 2, and an empty value in the one extra column.
        Assert.Equal({1, 2}, Code.vData_Role.Select(Function(Role) Role.ID))
        Assert.Equal("", Code.vData_Role(1).ExData(0))

        With Ledger.DataGridView1
            .CurrentCell = .Rows(1).Cells(2)
            .BeginEdit(True)
            .EditingControl.Text = "小红"
            .EndEdit()
        End With
        Assert.Equal("小红", Code.vData_Role(1).Name)
        ' Main list items read as two-digit ID|level|class|name; the list updates later, hence the
        ' wait.
        Wait_For(Function() Open_Form(Of MainForm).ListBox1.Items.Contains("02|0||小红"))
    End Sub

    <Fact>
    Public Sub No_Role_Is_Added_While_Two_Roles_Share_An_ID()
        Open_Ledger("ID	职业	等级	名称", "1	剑魂	60	小明", "1	鬼泣	55	小红")
        ' Answers the message that refuses a new role while ID 1 appears twice.
        Answer(DialogResult.OK)
        Ledger.新增角色ToolStripMenuItem.PerformClick()
        Assert.Equal(2, Code.vData_Role.Count)
        Assert.EndsWith("角色ID[1]重复", IO.File.ReadAllLines(Code.Log_File).Last)
    End Sub

    <Fact>
    Public Sub A_Role_Is_Deleted_Only_With_The_Confirm_Word()
        Open_Ledger("ID	职业	等级	名称", "1	剑魂	60	小明", "2	鬼泣	55	小红")
        Ledger.DataGridView1.ClearSelection()
        ' With no cell selected the delete shows only a message.
        Answer(DialogResult.OK)
        Ledger.删除角色ToolStripMenuItem.PerformClick()
        Select_Cells(0, 2)
        ' A wrong confirm word deletes nothing.
        Answer("删除")
        Ledger.删除角色ToolStripMenuItem.PerformClick()
        Assert.Equal(2, Code.vData_Role.Count)

        Select_Cells(0, 2)
        Answer("立即删除")
        Ledger.删除角色ToolStripMenuItem.PerformClick()
        Assert.Equal("小红", Code.vData_Role.Single.Name)
        ' The remaining role keeps its ID 2.
        Assert.Equal({"02|55|鬼泣|小红"}, Open_Form(Of MainForm).ListBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Columns_Are_Added_Renamed_And_Deleted()
        Open_Ledger("ID	职业	等级	名称", "1	剑魂	60	小明")
        ' An existing name is refused with a message and the prompt returns for 武器; a blank name
        ' on the next click adds nothing and opens no further dialog.
        Answer("名称", DialogResult.OK, "武器")
        Ledger.新增数据列ToolStripMenuItem.PerformClick()
        Answer(" ")
        Ledger.新增数据列ToolStripMenuItem.PerformClick()
        Assert.Equal({"ID", "职业", "等级", "名称", "武器"}, Code.vData_Title)
        Assert.Equal({""}, Code.vData_Role(0).ExData.Cast(Of String))

        Select_Cells(0, 3)
        Answer("主武器")
        Ledger.修改列标题ToolStripMenuItem.PerformClick()
        Assert.Equal("主武器", Ledger.DataGridView1.Columns(3).HeaderText)

        ' 名称 is refused with a message, the prompt returns for 主武器, and the deletion is confirmed.
        Answer("名称", DialogResult.OK, "主武器", DialogResult.Yes)
        Ledger.删除数据列ToolStripMenuItem.PerformClick()
        Assert.Equal({"ID", "职业", "等级", "名称"}, Code.vData_Title)
        Assert.Empty(Code.vData_Role(0).ExData)
    End Sub

    <Fact>
    Public Sub A_Column_Is_Cleared_With_The_Confirm_Word()
        Open_Ledger("ID	职业	等级	名称	武器", "1	剑魂	60	小明	光剑", "2	鬼泣	55	小红	短剑")
        Select_Cells(0, 3)
        Answer("立即清除")
        Ledger.清除列数据ToolStripMenuItem.PerformClick()
        ' Both roles' first extra column is now empty, and the name column is untouched.
        Assert.Equal(",", Column_Values(3))
        Assert.Equal("小明,小红", Column_Values(2))
    End Sub

    <Fact>
    Public Sub Two_Extra_Columns_Swap_Data_And_Titles()
        Open_Ledger("ID	职业	等级	名称	武器	称号", "1	剑魂	60	小明	光剑	勇者")
        Ledger.新增角色ToolStripMenuItem.PerformClick()
        ' The first pair, a name cell and an extra cell, is refused with a message; the second,
        ' two extra columns in different rows, asks for the confirm word.
        Select_Cells(0, 2, 0, 3)
        Answer(DialogResult.OK)
        Ledger.交换列数据ToolStripMenuItem.PerformClick()
        Select_Cells(0, 3, 1, 4)
        Answer("立即交换")
        Ledger.交换列数据ToolStripMenuItem.PerformClick()
        Assert.Equal({"ID", "职业", "等级", "名称", "称号", "武器"}, Code.vData_Title)
        ' The swap covers every role, including the new role's empty values.
        Assert.Equal("勇者,", Column_Values(3))
        Assert.Equal("光剑,", Column_Values(4))
    End Sub

    <Fact>
    Public Sub Shortcut_Buttons_Toggle_Their_Tag_In_The_Bound_Column()
        Open_Ledger("ID	职业	等级	名称	备注", "1	剑魂	60	小明	周常")
        Ledger.新增角色ToolStripMenuItem.PerformClick()
        Select_Cells(0, 0)
        ' No column is bound yet, so the shortcut shows only a message.
        Answer(DialogResult.OK)
        Ledger.快捷1ToolStripMenuItem.PerformClick()
        Answer("备注", DialogResult.OK)
        Ledger.绑定列ToolStripMenuItem.PerformClick()
        ' Shortcut 1 is set twice: once with full-width commas and a lower-case key, then with a
        ' two-letter key, and the second ends in a message.
        Answer("1，武器，w")
        Ledger.设置快捷键ToolStripMenuItem.PerformClick()
        Answer("1,武器,WW", DialogResult.OK)
        Ledger.设置快捷键ToolStripMenuItem.PerformClick()
        ' Shortcut 1 ends as 武器 with key W, and the other nine keep their default names.
        Assert.Equal("武器,W|快捷2|快捷3|快捷4|快捷5|快捷6|快捷7|快捷8|快捷9|快捷10", Code.vData_Shortcut_Info)

        ' Row 1 has two cells selected but gets the tag once; row 0 already held 周常, so the tag is
        ' appended to it.
        Select_Cells(0, 0, 1, 1, 1, 2)
        Ledger.快捷1ToolStripMenuItem.PerformClick()
        Assert.Equal("周常武器,武器", Column_Values(3))
        Select_Cells(0, 3)
        ' Pressing again on a row that has the tag removes it.
        Ledger.快捷1ToolStripMenuItem.PerformClick()
        Assert.Equal("周常,武器", Column_Values(3))
    End Sub

    <Fact>
    Public Sub The_Bound_Column_Follows_When_A_Column_Is_Deleted()
        Open_Ledger("ID	职业	等级	名称	武器	备注	称号", "1	剑魂	60	小明	光剑	周常	勇者")
        ' 备注 is grid column 4; deleting 武器 before it moves it to column 3, and the binding moves
        ' with it.
        Answer("备注", DialogResult.OK)
        Ledger.绑定列ToolStripMenuItem.PerformClick()
        Answer("武器", DialogResult.Yes)
        Ledger.删除数据列ToolStripMenuItem.PerformClick()
        Select_Cells(0, 0)
        Ledger.快捷1ToolStripMenuItem.PerformClick()
        ' The tag keeps its default name 快捷1.
        Assert.Equal("周常快捷1", Column_Values(3))

        Answer("备注", DialogResult.Yes)
        Ledger.删除数据列ToolStripMenuItem.PerformClick()
        ' With its column gone the binding no longer applies, so the shortcut shows a message and
        ' changes nothing.
        Answer(DialogResult.OK)
        Ledger.快捷1ToolStripMenuItem.PerformClick()
        Assert.Equal("勇者", Column_Values(3))
    End Sub

    <Fact>
    Public Sub Sorting_Gives_New_IDs_That_Holdings_Follow()
        Open_Ledger("ID	职业	等级	名称", "1	剑魂	60	小明", "2	鬼泣	55	小红")
        ' Each line starts with a role ID and an equip ID, tying equip 7 to role 1 and equip 8 to
        ' role 2.
        IO.File.WriteAllLines(Code.Data_File, {"1	7	1", "2	8	1"})
        Code.Load_Data()
        Dim Move_Second_Up As Action(Of Form) =
            Sub(Dialog)
                With CType(Dialog, RoleSortForm)
                    .DataGridView1.Rows(1).Selected = True
                    .Button1.PerformClick()
                    .Button3.PerformClick()
                End With
            End Sub
        ' Button4 closes the sort window with the order as it was.
        Answer(Sub(Dialog) CType(Dialog, RoleSortForm).Button4.PerformClick())
        Ledger.调整角色顺序及IDToolStripMenuItem.PerformClick()
        Assert.Equal("1小明,2小红", String.Join(",", Code.vData_Role.Select(Function(Role) Role.ID & Role.Name)))

        ' Selects the second row, moves it up with Button1 and applies the order with Button3.
        Answer(Move_Second_Up)
        Ledger.调整角色顺序及IDToolStripMenuItem.PerformClick()
        Assert.Equal("1小红,2小明", String.Join(",", Code.vData_Role.Select(Function(Role) Role.ID & Role.Name)))
        ' Equip 7 belonged to role 1, which is now numbered 2, so its holding reads 2-7.
        Assert.Equal("2-7,1-8", String.Join(",", Code.vData_Data.Select(Function(Data) Data.Role_ID & "-" & Data.Equip_ID)))
        Assert.Equal({"01|55|鬼泣|小红", "02|60|剑魂|小明"}, Open_Form(Of MainForm).ListBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub The_Active_Ledger_Selects_Its_Role_In_The_Main_List()
        Open_Ledger("ID	职业	等级	名称", "1	剑魂	60	小明", "2	鬼泣	55	小红")
        ' Activation makes the ledger follow its selected role in the main list.
        Activate(Ledger)
        Select_Cells(1, 0)
        Wait_For(Function() Open_Form(Of MainForm).ListBox1.SelectedIndex = 1)
        Assert.Equal("角色面板  [2] [鬼泣] [小红]", Ledger.Text)
    End Sub
End Class
