''' <summary>
''' Shows the shared vData_Alarm task list in a grid and lets the user add or delete tasks through
''' input boxes. Each change is made directly in vData_Alarm and is followed by Show_Data, which
''' clears the grid and rebuilds every row from that list. Each row is tagged with its task so that
''' deletion does not depend on row order. Adding asks for a start date and then an end date, and
''' deleting needs a typed confirmation phrase.
''' </summary>
Public Class AlarmForm
    Private Sub AlarmForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Save_Form_Info(Me)
    End Sub

    Private Sub AlarmForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Load_Form_Info(Me)
        Set_Datagridview_DoubleBuffered(DataGridView1)
        Show_Data()
    End Sub

    Private Sub 删除任务ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除任务ToolStripMenuItem.Click
        Dim list As ArrayList = New ArrayList
        PrintL("删除任务")
        Dim tmp As String = "是否删除下列任务：" & vbCrLf & "----------" & vbCrLf
        ' Copies the selected entries out before removing any. Each row's Tag is its task, since
        ' grid row indexes no longer match positions in vData_Alarm once the grid is sorted.
        For w = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            tmp += DataGridView1.SelectedRows.Item(w).Tag.Name + vbCrLf
            list.Add(DataGridView1.SelectedRows.Item(w).Tag)
        Next
        tmp += vbCrLf + "数据删除后无法恢复，确认删除请键入[立即删除]" & vbCrLf
        ' Only the exact phrase 立即删除 deletes anything. Any other reply, including cancelling the
        ' box, leaves vData_Alarm unchanged.
        If InputBox(tmp, "删除警告") = "立即删除" Then
            For Each j As My_Alarm_Type In list
                vData_Alarm.Remove(j)
            Next
            PrintL("成功")
        Else
            PrintL("取消")
        End If

        ' Runs on both branches, so the grid is rebuilt from vData_Alarm whether or not anything
        ' was removed.
        Show_Data()


    End Sub

    Private Sub Show_Data()
        DataGridView1.Rows.Clear()
        Dim tmp_date_str As String
        For Each i As My_Alarm_Type In vData_Alarm
            ' Remaining time is counted in seconds up to the end date's time of day. An end date
            ' stored at midnight, as the add dialog creates them, shows as expired once that day
            ' has begun.
            If DateDiff(DateInterval.Second, Now, i.End_date) < 0 Then
                tmp_date_str = "已过期"
            Else
                ' Partial days round up. For example, 129600 seconds left (1.5 days) shows 2, and
                ' 1 second left shows 1.
                tmp_date_str = Math.Ceiling(DateDiff(DateInterval.Second, Now, i.End_date) / 86400)
            End If
            DataGridView1.Rows(DataGridView1.Rows.Add(i.Name, i.Info, Format(i.Start_date, "yyyy-MM-dd"), Format(i.End_date, "yyyy-MM-dd"), tmp_date_str)).Tag = i
        Next

        Show_Alarm_List()

    End Sub

    Private Sub 添加任务ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 添加任务ToolStripMenuItem.Click
        Dim new_task As My_Alarm_Type
        new_task.Name = InputBox("输入任务名称")
        new_task.Info = InputBox("输入任务备注")

        Dim tmp_InputDate_str As String = ""
        Dim tmp_InputDate_date_Str() As String
        ' Chooses which prompt the loop shows: 1 for the start date, 2 for the end date. A valid
        ' start date moves it to 2, and only a valid end date leaves the loop.
        Dim input_i As Integer = 1

        Do
            Select Case input_i
                Case 1
                    tmp_InputDate_str = InputBox("输入任务起始日期" & vbCrLf & "格式：20190101、2019-02-11、2019/2/1均可")
                Case 2
                    tmp_InputDate_str = InputBox("输入任务结束日期" & vbCrLf & "格式：20190101、2019-02-11、2019/2/1均可")
            End Select
            ' Needs four characters, then two more parts separated by slashes or dashes.
            ' "2019/2/1" passes and "19/2/1" fails. The split must still give exactly three parts,
            ' so "2019/2/1/5" is rejected by the length check.
            If tmp_InputDate_str Like "????/*/*" Or tmp_InputDate_str Like "????-*-*" Then
                If tmp_InputDate_str Like "????/*/*" Then
                    tmp_InputDate_date_Str = tmp_InputDate_str.Split("/")
                Else
                    tmp_InputDate_date_Str = tmp_InputDate_str.Split("-")
                End If
                If tmp_InputDate_date_Str.Length = 3 Then
                    ' New Date throws for out-of-range parts such as month 13 or February 30. The
                    ' Catch shows the same retry message instead of letting the form fail.
                    Try
                        If IsNumeric(tmp_InputDate_date_Str(0)) And IsNumeric(tmp_InputDate_date_Str(1)) And IsNumeric(tmp_InputDate_date_Str(2)) Then
                            Dim tmp_date As Date = New Date(CInt(tmp_InputDate_date_Str(0)), CInt(tmp_InputDate_date_Str(1)), CInt(tmp_InputDate_date_Str(2)))
                            If input_i = 1 Then
                                new_task.Start_date = tmp_date
                                input_i = 2
                            Else
                                new_task.End_date = tmp_date
                                Exit Do
                            End If
                        Else
                            MsgBox("输入错误，请重新输入")
                        End If
                    Catch ex As Exception
                        MsgBox("输入错误，请重新输入")
                    End Try
                Else
                    MsgBox("输入错误，请重新输入")
                End If

            ElseIf tmp_InputDate_str Like "????????" Then
                ReDim tmp_InputDate_date_Str(3)
                tmp_InputDate_date_Str(0) = Mid(tmp_InputDate_str, 1, 4)
                tmp_InputDate_date_Str(1) = Mid(tmp_InputDate_str, 5, 2)
                tmp_InputDate_date_Str(2) = Mid(tmp_InputDate_str, 7, 2)
                Try
                    If IsNumeric(tmp_InputDate_date_Str(0)) And IsNumeric(tmp_InputDate_date_Str(1)) And IsNumeric(tmp_InputDate_date_Str(2)) Then
                        Dim tmp_date As Date = New Date(CInt(tmp_InputDate_date_Str(0)), CInt(tmp_InputDate_date_Str(1)), CInt(tmp_InputDate_date_Str(2)))
                        If input_i = 1 Then
                            new_task.Start_date = tmp_date
                            input_i = 2
                        Else
                            new_task.End_date = tmp_date
                            Exit Do
                        End If
                    Else
                        MsgBox("输入错误，请重新输入")
                    End If
                Catch ex As Exception
                    MsgBox("输入错误，请重新输入")
                End Try
            Else
                ' Input that fits none of the formats repeats the same prompt, because input_i
                ' stays the same.
                MsgBox("输入错误，请重新输入")
            End If


        Loop
        ' Reached only through Exit Do after a valid end date, so both dates are set before the
        ' task is stored.
        vData_Alarm.Add(new_task)
        Show_Data()

    End Sub
End Class
