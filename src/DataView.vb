' Shows each held-equipment record joined to its role and equipment entries in a grid, filtered by
' space-separated keywords typed in TextBox1. The form is passed to Load_Form_Info on load and to
' Save_Form_Info on close. Each text change restarts Timer1, so the grid is rebuilt once after
' typing pauses rather than on every keystroke.
Imports NPinyin

Public Class DataView
    Dim old_str As String
    ''' <summary>
    ''' Set when the text changes and cleared after a rebuild; a tick that finds it cleared switches
    ''' the timer off.
    ''' </summary>
    Dim reflush As Boolean
    Private Sub DataView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Load_Form_Info(Me)
        Set_Datagridview_DoubleBuffered(DataGridView1)
        Show_Data()
    End Sub

    ''' <summary>
    ''' Clears and re-adds every column and row on each call, so a new filter never leaves stale
    ''' rows; the two ID columns are hidden.
    ''' </summary>
    Private Sub Show_Data()
        With DataGridView1
            .Rows.Clear()
            .Columns.Clear()
            .Columns.Add("Role_ID", "角色ID")
            .Columns(0).Visible = False
            .Columns.Add("Equip_ID", "装备ID")
            .Columns(1).Visible = False
            .Columns.Add("Role_Role", "持有职业")
            .Columns.Add("Role_Name", "持有角色")
            .Columns.Add("Equip_Name", "装备名称")
            .Columns.Add("Equip_LV", "等级")
            .Columns.Add("Equip_Suite", "套装")
            .Columns.Add("Equip_Type", "类型")
            .Columns.Add("Equip_Part", "部位")
            .Columns.Add("Equip_From", " 获取途径")
            .Columns.Add("Equip_Sum", "持有量")
            Dim str As String
            Dim role_index As Integer
            Dim equip_index As Integer
            For Each data As My_Data_Type In vData_Data
                role_index = Find_Role_Index_With_ID(data.Role_ID)
                equip_index = Find_Equip_Index_With_ID(data.Equip_ID)
                ' Records where either lookup returns -1 are left out of the grid.
                If role_index <> -1 And equip_index <> -1 Then
                    str = vData_Role(role_index).Role + "|" + vData_Role(role_index).Name + "|" + vData_Equip(equip_index).Name + "|" + vData_Equip(equip_index).LV.ToString + "|" + vData_Equip(equip_index).Suite + "|" + vData_Equip(equip_index).Type + "|" + vData_Equip(equip_index).Part + "|" + vData_Equip(equip_index).Way + "|" + data.Sum.ToString
                    ' The search text is the pipe-joined fields plus their full and first-letter
                    ' pinyin, so keywords typed in pinyin can match Chinese values.
                    If Find_Array_In_String(str + Pinyin.Convert_String_To_Pinyin_Full(str) + Pinyin.Convert_String_To_Pinyin_First(str), TextBox1.Text.Split(" "c)) Then
                        .Rows.Add(data.Role_ID, data.Equip_ID, vData_Role(role_index).Role, vData_Role(role_index).Name, vData_Equip(equip_index).Name, vData_Equip(equip_index).LV.ToString, vData_Equip(equip_index).Suite, vData_Equip(equip_index).Type, vData_Equip(equip_index).Part, vData_Equip(equip_index).Way, data.Sum.ToString)
                    End If
                End If
            Next
            .AutoResizeColumns()
        End With
    End Sub

    Private Sub DataView_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Save_Form_Info(Me)
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Stopping then starting resets the interval, delaying the rebuild until the last
        ' keystroke.
        Timer1.Stop()
        reflush = True
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' After a rebuild the timer keeps running; the next tick sees reflush cleared and stops it.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If reflush = False Then
            Timer1.Enabled = False
            Timer1.Stop()
            Exit Sub
        End If
        If old_str <> TextBox1.Text Then
            old_str = TextBox1.Text
        End If
        Show_Data()
        reflush = False
    End Sub
End Class
