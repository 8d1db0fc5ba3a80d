''' <summary>
''' Checks AlarmForm's tasks through the main window's menu. The first test answers the add prompts
''' in order: name and info, then the start dates "2019-13-01" and "2019/2/1/5", each followed by an
''' OK, before "2019/2/1" is kept, then the end "abc" with an OK before a date three days ahead. A
''' second task that ended in 2019 shows "已过期" in the grid and in MainForm's list. The second test
''' shows that only the answer "立即删除" deletes, and that after sorting by end date the selected grid
''' row, not the list position, picks the task removed.
''' </summary>
Public Class AlarmForm_Test
    Inherits Program_Test

    <Fact>
    Public Sub Tasks_Are_Added_With_Checked_Dates_And_Show_Days_Left()
        Start_Main().每日任务ToolStripMenuItem.PerformClick()
        Dim Tasks As AlarmForm = Open_Form(Of AlarmForm)()
        Dim End_Date As Date = Today.AddDays(3)
        Answer("周常", "打团", "2019-13-01", DialogResult.OK, "2019/2/1/5", DialogResult.OK, "2019/2/1", "abc", DialogResult.OK, End_Date.ToString("yyyyMMdd"))
        Tasks.添加任务ToolStripMenuItem.PerformClick()
        Answer("旧任务", "", "20190101", "2019-02-11")
        Tasks.添加任务ToolStripMenuItem.PerformClick()

        Assert.Equal(New Date(2019, 2, 1), Code.vData_Alarm(0).Start_date)
        Assert.Equal(End_Date, Code.vData_Alarm(0).End_date)
        Assert.Equal("3", Tasks.DataGridView1.Rows(0).Cells(4).Value)
        Assert.Equal("已过期", Tasks.DataGridView1.Rows(1).Cells(4).Value)
        Assert.Equal({"周常[3天]", "旧任务[已过期]"}, Open_Form(Of MainForm).ListBox2.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Tasks_Are_Deleted_Only_With_The_Confirm_Word()
        IO.File.WriteAllLines(Code.Alarm_File, {"周常	打团	2019-01-01	2099-01-01", "旧任务		2019-01-01	2019-02-01"})
        Start_Main().每日任务ToolStripMenuItem.PerformClick()
        Dim Tasks As AlarmForm = Open_Form(Of AlarmForm)()
        Tasks.DataGridView1.ClearSelection()
        Tasks.DataGridView1.Rows(1).Selected = True
        Answer("删除")
        Tasks.删除任务ToolStripMenuItem.PerformClick()
        Assert.Equal(2, Code.vData_Alarm.Count)

        ' Sorted by end date, as a click on its header sorts it, the old task comes first.
        Tasks.DataGridView1.Sort(Tasks.DataGridView1.Columns(3), ComponentModel.ListSortDirection.Ascending)
        Tasks.DataGridView1.ClearSelection()
        Tasks.DataGridView1.Rows(0).Selected = True
        Answer("立即删除")
        Tasks.删除任务ToolStripMenuItem.PerformClick()
        Assert.Equal("周常", Code.vData_Alarm.Single.Name)
        Assert.Equal(1, Open_Form(Of MainForm).ListBox2.Items.Count)
    End Sub
End Class
