''' <summary>
''' Lets the user reorder grid rows, then close; Submit is reset on load and becomes True only when
''' the submit button closes the form. Each move swaps the first three cells of the selected row and
''' its neighbour, while the fourth cell stays with its position.
''' </summary>
Public Class RoleSortForm
    Public Submit As Boolean = False
    Private Sub RoleSortForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Code.Set_Datagridview_DoubleBuffered(DataGridView1)
        Submit = False
    End Sub
    '上移选中行
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        With DataGridView1
            Dim i As Integer
            If .SelectedRows.Count > 0 Then
                i = .SelectedRows(0).Index
                If i > 0 Then
                    ' Swap by rebuild: with rows A(1), B(2) and B selected, inserting (A,2) at
                    ' index 2, setting B's fourth cell to 1 and removing the old A leaves B(1),
                    ' A(2).
                    .Rows.Insert(i + 1, .Rows(i - 1).Cells(0).Value, .Rows(i - 1).Cells(1).Value, .Rows(i - 1).Cells(2).Value, .Rows(i).Cells(3).Value)
                    .Rows(i).Cells(3).Value = .Rows(i - 1).Cells(3).Value
                    .Rows.RemoveAt(i - 1)
                End If
            End If
        End With
    End Sub
    '下移选中行
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        With DataGridView1
            Dim i As Integer
            If .SelectedRows.Count > 0 Then
                i = .SelectedRows(0).Index
                If i < .Rows.Count - 1 Then
                    ' The copy of the lower row takes index i with the selected row's fourth cell,
                    ' pushing the selected row to i+1, where it takes the lower row's fourth cell
                    ' before that row is removed.
                    .Rows.Insert(i, .Rows(i + 1).Cells(0).Value, .Rows(i + 1).Cells(1).Value, .Rows(i + 1).Cells(2).Value, .Rows(i).Cells(3).Value)
                    i = i + 1
                    .Rows(i).Cells(3).Value = .Rows(i + 1).Cells(3).Value
                    .Rows.RemoveAt(i + 1)
                End If
            End If
        End With
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click '取消
        ' Submit stays False here, so closing this way marks the reordering as not submitted.
        Me.Close()
    End Sub
    '提交修改
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Submit = True
        Me.Close()
    End Sub
End Class
