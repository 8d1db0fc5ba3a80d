' A spreadsheet-style editor that shows the global role list vData_Role in DataGridView1 and edits
' it in place. The grid has one column per vData_Title entry from index 1, so grid column c maps
' to title c+1: columns 0 to 2 are Role, Lv and Name, and columns 3 onward are the ExData entries
' that belong to titles 4 onward. Every change to a cell, by hand, by shortcut, by Excel or by
' column operation, is written back with Make_Single_Role, keyed by the role ID held in the row
' header. Structural changes update vData_Title and every role's ExData together and then rebuild
' the grid with Show_Data. Changes to the first three columns also refresh the main list through
' Show_Role_List.
Imports System.Threading
Imports System.Threading.Thread
Public Class RoleEditForm
    ''' <summary>
    ''' The ten quick-action menu items, in the order set in Load. A slot's position in this list is
    ''' the number the user types in 设置快捷键 and the number taken from the item's name in the shared
    ''' click handler.
    ''' </summary>
    Private Button_Array As ArrayList
    Private Sub RoleEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The order of the items matters: slot N is the item named 快捷N, at index N-1.
        Button_Array = New ArrayList
        Button_Array.Add(快捷1ToolStripMenuItem)
        Button_Array.Add(快捷2ToolStripMenuItem)
        Button_Array.Add(快捷3ToolStripMenuItem)
        Button_Array.Add(快捷4ToolStripMenuItem)
        Button_Array.Add(快捷5ToolStripMenuItem)
        Button_Array.Add(快捷6ToolStripMenuItem)
        Button_Array.Add(快捷7ToolStripMenuItem)
        Button_Array.Add(快捷8ToolStripMenuItem)
        Button_Array.Add(快捷9ToolStripMenuItem)
        Button_Array.Add(快捷10ToolStripMenuItem)

        Load_Form_Info(Me)


        Set_Datagridview_DoubleBuffered(Me.DataGridView1)
        Show_Data()

        ' vData_Shortcut_Info holds entries of the form "text,key" joined by "|", one for each
        ' slot. The whole string is ignored unless it has exactly ten entries. An entry without a
        ' key splits into one part and is skipped, so that item keeps the text from the designer.
        If vData_Shortcut_Info <> "" Then
            Dim My_Shortcut_Info() As String = vData_Shortcut_Info.Split("|")
            If My_Shortcut_Info.Length = Button_Array.Count Then
                For I As Integer = 0 To Button_Array.Count - 1
                    Dim My_Data() As String = My_Shortcut_Info(I).Split(",")
                    If My_Data.Length = 2 Then
                        Button_Array(I).Text = My_Data(0)
                        ' My_Data(1) is a string, so passing it turns it into its first character.
                        ' The stored key is always combined with Ctrl.
                        Button_Array(I).ShortcutKeys = Keys.Control + Convert_Char_To_Keys(My_Data(1))
                    End If
                Next

            End If

        End If

    End Sub

    Private Sub RoleEditForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Save_Form_Info(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid completely from vData_Title and vData_Role. Every structural edit calls it
    ''' afterwards, so the grid never keeps its own copy of the column layout. It starts at title 1,
    ''' so title 0 gets no column; with six titles the grid has five columns and each role two
    ''' ExData values.
    ''' </summary>
    Private Sub Show_Data()
        With Me.DataGridView1
            .Rows.Clear()
            .Columns.Clear()
            For I As Integer = 1 To vData_Title.Length - 1
                .Columns.Add(I.ToString, vData_Title(I))
            Next
            ' A row's cells are laid out in the same order that Make_Single_Role reads them back:
            ' Role, Lv, Name, then ExData in title order.
            For Each My_Role As My_Role_Type In vData_Role
                Dim My_Line As New ArrayList
                My_Line.Add(My_Role.Role)
                My_Line.Add(My_Role.Lv.ToString)
                My_Line.Add(My_Role.Name)
                For Each Temp_Ex_Data As String In My_Role.ExData
                    My_Line.Add(Temp_Ex_Data)
                Next
                .Rows.Add(My_Line.ToArray)
                ' The row header carries the role ID as text. Every write-back looks the role up
                ' by this ID rather than by row position.
                .Rows(.Rows.Count - 1).HeaderCell.Value = My_Role.ID.ToString
            Next
            .AutoResizeColumns()
            ' Under Mono this throws when there is no row, since the width comes out below the minimum.
            If .Rows.Count > 0 Then .AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders)
        End With
    End Sub


    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        ' The row is copied back into the role list as soon as editing ends, so vData_Role matches
        ' the grid after every single cell edit.
        vData_Role(Find_Role_Index_With_ID(DataGridView1.Rows(e.RowIndex).HeaderCell.Value.ToString)) = Make_Single_Role(e.RowIndex)

        ' Columns 0 to 2 are the fields that the main list shows. DoWork runs on a new thread that
        ' does nothing but BeginInvoke, so Show_Role_List is queued on the UI thread and runs
        ' after this event has returned.
        If e.ColumnIndex < 3 Then
            Dim My_work As New Thread(AddressOf DoWork)
            My_work.Start()
        End If

    End Sub
    ''' <summary>
    ''' Runs on a worker thread and only posts Show_Role_List to the form's UI thread, because
    ''' controls must not be touched from another thread.
    ''' </summary>
    Public Sub DoWork()
        Dim MyInvoke As MyInvoke = New MyInvoke(AddressOf Show_Role_List)
        Me.BeginInvoke(MyInvoke)

    End Sub
    Delegate Sub MyInvoke()
    ''' <summary>
    ''' Builds a role from one grid row, using the column layout from Show_Data. The ID comes from
    ''' the row header text and Lv from cell 1, both converted implicitly. Every cell from index 3
    ''' onward becomes a new ExData list, so the count of extra values always equals the grid's
    ''' extra columns.
    ''' </summary>
    Friend Function Make_Single_Role(ByVal Rows_Index As Integer) As My_Role_Type
        Dim My_DGV_Line As DataGridViewRow = Me.DataGridView1.Rows(Rows_Index)
        Dim My_New_Role As My_Role_Type
        My_New_Role.ID = My_DGV_Line.HeaderCell.Value
        My_New_Role.Role = Convert_Object_To_String(My_DGV_Line.Cells(0).Value)
        My_New_Role.Lv = My_DGV_Line.Cells(1).Value
        My_New_Role.Name = Convert_Object_To_String(My_DGV_Line.Cells(2).Value)
        My_New_Role.ExData = New ArrayList
        For I As Integer = 3 To My_DGV_Line.Cells.Count - 1
            My_New_Role.ExData.Add(Convert_Object_To_String(My_DGV_Line.Cells(I).Value))
        Next
        Return My_New_Role

    End Function

    ''' <summary>
    ''' A new role gets an ID from Get_New_Role_ID, where -1 means failure. It gets one blank ExData
    ''' value per extra title: with six titles, 6 - 4 = 2 blanks. Role and Name stay Nothing and Lv
    ''' stays 0.
    ''' </summary>
    Private Sub 新增角色ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 新增角色ToolStripMenuItem.Click
        Dim My_New_Role_ID As Integer = Get_New_Role_ID()
        If My_New_Role_ID = -1 Then
            MsgBox("数据异常，请参阅日志并联系管理员")
            Exit Sub
        End If
        PrintL("新建角色ID[" & My_New_Role_ID.ToString & "]")
        Dim My_New_Role As My_Role_Type = Nothing
        ' One empty value per extra title, as 新增数据列 keeps ExData aligned.
        My_New_Role.ExData = ArrayList.Repeat("", vData_Title.Length - 4)
        My_New_Role.ID = My_New_Role_ID
        vData_Role.Add(My_New_Role)
        PrintL("成功")
        Show_Data()
        Show_Role_List()
    End Sub

    ''' <summary>
    ''' Deletes every role that has at least one selected cell. It asks the user to type an exact
    ''' confirmation word, and it grid refreshes whether or not the user confirms.
    ''' </summary>
    Private Sub 删除角色ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除角色ToolStripMenuItem.Click
        With Me.DataGridView1


            Dim My_Item_List As New ArrayList
            If .SelectedCells.Count = 0 Then
                MsgBox("未选定单元格")
                Exit Sub
            End If
            ' Several cells in the same row give one row index, so a role is listed and deleted
            ' only once.
            For I As Integer = 0 To .SelectedCells.Count - 1
                Dim Is_Appear As Boolean = False
                For Each Temp_Item As Integer In My_Item_List
                    If Temp_Item = .SelectedCells(I).RowIndex Then
                        Is_Appear = True
                        Exit For
                    End If

                Next
                If Is_Appear = False Then
                    My_Item_List.Add(.SelectedCells(I).RowIndex)
                End If
            Next

            Dim My_Role_Index_List As New ArrayList
            For Each Temp_Row_ID As Integer In My_Item_List
                My_Role_Index_List.Add(Find_Role_Index_With_ID(.Rows(Temp_Row_ID).HeaderCell.Value.ToString))
            Next

            Dim Showmessage As String = "即将删除下列角色信息：" & vbCrLf
            Showmessage &= "----------" & vbCrLf
            For Each eachdata_role As Integer In My_Role_Index_List
                Showmessage &= "ID[" & vData_Role(eachdata_role).ID.ToString & "]角色[" & vData_Role(eachdata_role).Role & "]等级[" & vData_Role(eachdata_role).Lv.ToString & "]名字[" & vData_Role(eachdata_role).Name & "]" & vbCrLf
            Next
            Showmessage &= vbCrLf & "删除后数据无法恢复，确认删除请键入[立即删除]"
            ' InputBox returns "" on Cancel, which never equals the confirmation word, so
            ' cancelling deletes nothing.
            Dim My_MsgBox_Result As String = InputBox(Showmessage, "删除警告")
            If My_MsgBox_Result = "立即删除" Then
                ' The IDs are collected before anything is removed. Each RemoveAt shifts the
                ' positions after it, so every ID is looked up again just before its removal
                ' instead of reusing the earlier indexes.
                Dim My_ID_List As New ArrayList
                For Each eachdata_role As Integer In My_Role_Index_List
                    My_ID_List.Add(vData_Role(eachdata_role).ID)
                Next
                For Each EachID As Integer In My_ID_List
                    PrintL("删除角色ID[" & EachID.ToString & "]")
                    vData_Role.RemoveAt(Find_Role_Index_With_ID(EachID))
                    PrintL("成功")
                Next
                Show_Role_List()
            End If
            Show_Data()
        End With


    End Sub

    ''' <summary>
    ''' Appends a new extra column. The prompt repeats until the title is new; a blank input or
    ''' Cancel returns without changes.
    ''' </summary>
    Private Sub 新增数据列ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 新增数据列ToolStripMenuItem.Click
        Dim New_Column_Title As String
        Dim New_Title_Array As New ArrayList
        While True
            New_Column_Title = InputBox("键入数据列标题，不得重复", ).Trim
            If New_Column_Title = "" Then Exit Sub
            For Each Temp_Title As String In vData_Title
                If New_Column_Title = Temp_Title Then
                    MsgBox("标题已存在，请重新输入")
                    ' Continue While leaves the title scan and asks again, so Exit While is
                    ' reached only when no title matched.
                    Continue While
                End If
            Next
            Exit While
        End While
        PrintL("新增数据列标题[" & New_Column_Title & "]")
        For Each Temp_Title As String In vData_Title
            New_Title_Array.Add(Temp_Title)
        Next
        New_Title_Array.Add(New_Column_Title)
        ' vData_Title is an array, so it is rebuilt through an ArrayList with the new title at the
        ' end. The new title's ExData slot is therefore the last one.
        vData_Title = New_Title_Array.ToArray(GetType(String))

        ' Every role gets a blank value at the end of ExData, which keeps ExData one shorter for
        ' each of the first four titles. Each element is copied out and stored back.
        For I As Integer = 0 To vData_Role.Count - 1
            Dim My_Temp_Role As My_Role_Type = vData_Role(I)
            My_Temp_Role.ExData.Add("")
            vData_Role(I) = My_Temp_Role
        Next
        Show_Data()
    End Sub

    ''' <summary>
    ''' Only titles from index 4 onward, the extra columns, can be deleted. A wrong name shows a
    ''' message and asks again; a blank input returns. A matching name ends the loop whether the
    ''' user confirms or cancels.
    ''' </summary>
    Private Sub 删除数据列ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除数据列ToolStripMenuItem.Click
        Dim Tips As String = "可删除以下数据列：" & vbCrLf
        Tips &= "----------" & vbCrLf
        For I As Integer = 4 To vData_Title.Length - 1
            Tips &= vData_Title(I) & vbCrLf
        Next
        Tips &= vbCrLf & "删除后数据无法恢复，确认删除请键入对应列标题"
        Dim Column_To_Delete As String
        Dim New_Title_Array As New ArrayList
        Dim My_Temp_Role As My_Role_Type
        While True
            Column_To_Delete = InputBox(Tips, "删除警告")
            If Column_To_Delete = "" Then Exit Sub
            For I As Integer = 4 To vData_Title.Length - 1
                If vData_Title(I) = Column_To_Delete Then
                    PrintL("删除标题[" & Column_To_Delete & "]")
                    If MsgBox("确认删除标题[" & Column_To_Delete & "]，删除后数据无法恢复", MsgBoxStyle.YesNo) = vbYes Then
                        ' Removing by name works because 新增数据列 and 修改列标题 both refuse duplicate
                        ' titles.
                        For Each Temp_Title As String In vData_Title
                            If Temp_Title <> Column_To_Delete Then
                                New_Title_Array.Add(Temp_Title)
                            End If
                        Next
                        vData_Title = New_Title_Array.ToArray(GetType(String))
                        For J As Integer = 0 To vData_Role.Count - 1
                            My_Temp_Role = vData_Role(J)
                            My_Temp_Role.ExData.RemoveAt(I - 4)
                            vData_Role(J) = My_Temp_Role
                        Next
                        ' The binding follows its column, and is lost with it.
                        If vData_Shortcut = I Then vData_Shortcut = -1
                        ' vData_Shortcut is a title index, so a bound column after the deleted one
                        ' moves down by one. For example, a binding at 6 becomes 5 when title 4 is
                        ' deleted.
                        If vData_Shortcut > I Then vData_Shortcut -= 1
                        PrintL("成功")
                    Else
                        PrintL("取消")
                    End If
                    Exit While
                End If
            Next
            MsgBox("输入错误，请重新输入")
        End While

        Show_Data()
    End Sub

    ''' <summary>
    ''' Blanks whole columns. Each distinct column with a selected cell is cleared in every row, not
    ''' only the selected cells. Each row is then written back to its role. The column and its title
    ''' stay.
    ''' </summary>
    Private Sub 清除列数据ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清除列数据ToolStripMenuItem.Click
        With Me.DataGridView1
            Dim delete_list As New ArrayList
            If .SelectedCells.Count = 0 Then
                MsgBox("未选定单元格")
                Exit Sub
            End If
            For I As Integer = 0 To .SelectedCells.Count - 1
                Dim Is_Appear As Boolean = False
                For Each Temp_Item As Integer In delete_list
                    If Temp_Item = .SelectedCells(I).ColumnIndex Then
                        Is_Appear = True
                        Exit For
                    End If
                Next
                If Is_Appear = False Then
                    delete_list.Add(.SelectedCells(I).ColumnIndex)
                End If
            Next
            Dim showmessage As String = "即将清除以下列的数据(仅清除数据，不删除列)：" & vbCrLf
            showmessage &= "----------" & vbCrLf

            For I As Integer = 0 To delete_list.Count - 1
                showmessage &= .Columns(delete_list(I)).HeaderText & vbCrLf
            Next
            showmessage &= vbCrLf & "数据清除后无法恢复，确认删除请键入[立即清除]"
            Dim My_MsgBox_Result As String = InputBox(showmessage, "删除警告")
            If My_MsgBox_Result = "立即清除" Then
                For I As Integer = 0 To .Rows.Count - 1
                    For Each eachItem As Integer In delete_list
                        .Rows(I).Cells(eachItem).Value = ""
                    Next
                    vData_Role(Find_Role_Index_With_ID(.Rows(I).HeaderCell.Value.ToString)) = Make_Single_Role(I)
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Swaps two whole extra columns, titles included. The selected cells must span exactly two
    ''' distinct columns, and neither may be one of the first three.
    ''' </summary>
    Private Sub 交换列数据ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 交换列数据ToolStripMenuItem.Click
        With Me.DataGridView1
            Dim change_list As New ArrayList
            If .SelectedCells.Count = 0 Then
                MsgBox("未选定单元格")
                Exit Sub
            End If
            For I As Integer = 0 To .SelectedCells.Count - 1
                Dim Is_Appear As Boolean = False
                For Each Temp_Item As Integer In change_list
                    If Temp_Item = .SelectedCells(I).ColumnIndex Then
                        Is_Appear = True
                        Exit For
                    End If
                Next
                If Is_Appear = False Then
                    change_list.Add(.SelectedCells(I).ColumnIndex)
                End If
            Next
            If change_list.Count <> 2 Then
                MsgBox("选定列过多或不足，请选定2列数据进行以进行交换")
            Else
                For Each Temp_Column As Integer In change_list
                    ' Any selected column below 3 rejects the whole swap. The message lists titles
                    ' 1 to 3, which are the titles of those columns.
                    If Temp_Column < 3 Then
                        Dim Temp_String As String = "下列数据禁止交换：" & vbCrLf & "----------" & vbCrLf
                        For I As Integer = 1 To 3
                            Temp_String &= vData_Title(I) & vbCrLf
                        Next
                        MsgBox(Temp_String)
                        Exit Sub
                    End If
                Next
                Dim showmessage As String = "即将交换以下列的数据：" & vbCrLf
                showmessage &= "----------" & vbCrLf

                For I As Integer = 0 To change_list.Count - 1
                    showmessage &= .Columns(change_list(I)).HeaderText & vbCrLf
                Next
                showmessage &= vbCrLf & "确认交换请键入[立即交换]"
                Dim My_MsgBox_Result As String = InputBox(showmessage, "交换警告")
                If My_MsgBox_Result = "立即交换" Then
                    ' Grid column c has title c+1. For example, swapping columns 3 and 5 swaps
                    ' titles 4 and 6, and then the values in every row.
                    Dim backup_string As String = vData_Title(change_list(0) + 1)
                    vData_Title(change_list(0) + 1) = vData_Title(change_list(1) + 1)
                    vData_Title(change_list(1) + 1) = backup_string


                    For I As Integer = 0 To .Rows.Count - 1
                        Dim backup_string_2 As String = .Rows(I).Cells(change_list(0)).Value.ToString
                        .Rows(I).Cells(change_list(0)).Value = .Rows(I).Cells(change_list(1)).Value
                        .Rows(I).Cells(change_list(1)).Value = backup_string_2
                        ' The swapped row is written back right away, so the ExData order matches
                        ' the new title order.
                        vData_Role(Find_Role_Index_With_ID(.Rows(I).HeaderCell.Value.ToString)) = Make_Single_Role(I)
                    Next
                End If
            End If
        End With
        Show_Data()
    End Sub

    ''' <summary>
    ''' Chooses the extra column, by title index, that the quick-action items toggle text in. The
    ''' current binding is offered as the default input.
    ''' </summary>
    Private Sub 绑定列ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 绑定列ToolStripMenuItem.Click
        Dim Tips As String = "键入需要绑定的列标题，支持以下列的绑定" & vbCrLf
        Tips &= "----------" & vbCrLf
        Dim Default_Select As String = ""
        For I As Integer = 4 To vData_Title.Length - 1
            Tips &= vData_Title(I) & vbCrLf
            If I = vData_Shortcut Then
                Default_Select = vData_Title(I)
            End If
        Next
        Dim Column_To_Select As String = ""
        Column_To_Select = InputBox(Tips, , Default_Select)
        ' The binding is reset before the search. An input that matches nothing, including Cancel,
        ' leaves the column unbound at -1.
        vData_Shortcut = -1
        For I As Integer = 4 To vData_Title.Length - 1
            If Column_To_Select = vData_Title(I) Then
                vData_Shortcut = I
            End If
        Next

        If vData_Shortcut = -1 Then
            MsgBox("未键入有效列")
        Else
            MsgBox("绑定列[" & vData_Title(vData_Shortcut) & "]成功")
        End If
    End Sub

    ''' <summary>
    ''' Sets one slot from input such as "1，武器，W". Full-width commas and parentheses are turned into
    ''' ASCII first. A valid input rebuilds the whole vData_Shortcut_Info string from all ten items.
    ''' </summary>
    Private Sub 设置快捷键ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 设置快捷键ToolStripMenuItem.Click
        Dim Tips As String = "当前快捷键设置:" & vbCrLf
        Tips &= "----------" & vbCrLf
        For I As Integer = 0 To Button_Array.Count - 1
            Tips &= (I + 1).ToString & "," & Button_Array(I).Text
            If Button_Array(I).ShortcutKeys <> 0 Then
                Tips &= "," & Convert_Keys_To_Char(Button_Array(I).ShortcutKeys - Keys.Control)
            End If
            Tips &= vbCrLf
        Next
        Tips &= vbCrLf & "设置格式：" & vbCrLf
        Tips &= "序号，显示文本，快捷键" & vbCrLf & vbCrLf
        Tips &= "例：1，武器，W" & vbCrLf
        Tips &= "则：设置第一个按钮，关键字为武器，快捷键为CTRL+W" & vbCrLf
        Dim My_Msg As String = InputBox(Tips)
        My_Msg = My_Msg.Replace("，", ",").Replace("（", "(").Replace("）", ")").Trim
        ' The pattern requires the last field to be exactly one character. The later check for
        ' three parts rejects display text that contains a comma.
        If My_Msg Like "*,*,?" Then
            Try
                Dim My_Data() As String = My_Msg.Split(",")
                If My_Data.Length = 3 Then
                    If IsNumeric(My_Data(0)) Then
                        ' Slot numbers run from 1 to the item count, and slot N is
                        ' Button_Array(N-1).
                        If CInt(My_Data(0)) <= Button_Array.Count And CInt(My_Data(0)) > 0 Then
                            Button_Array(CInt(My_Data(0)) - 1).Text = My_Data(1)
                            ' The key letter is upper-cased before conversion. For example, "w"
                            ' becomes Ctrl+W.
                            Button_Array(CInt(My_Data(0)) - 1).ShortcutKeys = Keys.Control + Convert_Char_To_Keys(My_Data(2).ToUpper)
                            vData_Shortcut_Info = ""
                            ' Each entry is prefixed with "|". An item without a shortcut key
                            ' writes its text only, which Load later skips. Mid(...,2) then drops
                            ' the leading "|".
                            For Each EachItem As ToolStripMenuItem In Button_Array
                                vData_Shortcut_Info &= "|" & EachItem.Text
                                If EachItem.ShortcutKeys <> Keys.None Then
                                    vData_Shortcut_Info &= "," & Convert_Keys_To_Char(EachItem.ShortcutKeys - Keys.Control)
                                End If
                            Next
                            vData_Shortcut_Info = Mid(vData_Shortcut_Info, 2)
                        Else
                            Throw New Exception("设置错误")
                        End If
                    Else
                        Throw New Exception("设置错误")
                    End If
                Else
                    Throw New Exception("设置错误")
                End If
            Catch ex As Exception
                MsgBox("设置错误，请重新设置")
            End Try
        Else
            MsgBox("设置错误，请重新设置")
        End If
    End Sub
    ''' <summary>
    ''' 快捷键操作
    ''' </summary>
    Private Sub Button_Action(ByVal Index As Integer)
        With Me.DataGridView1
            ' vData_Shortcut is a title index, and its grid column is vData_Shortcut - 1. Anything
            ' out of range means no usable binding, including the unbound -1.
            If vData_Shortcut <= 0 Or vData_Shortcut >= vData_Title.Length Then
                MsgBox("请先执行-快捷键-绑定列操作")
                Exit Sub
            End If
            Dim change_list As New ArrayList
            If .SelectedCells.Count = 0 Then
                MsgBox("未选定单元格")
                Exit Sub
            End If
            For I As Integer = 0 To .SelectedCells.Count - 1
                Dim Is_Appear As Boolean = False
                For Each Temp_Item As Integer In change_list
                    If Temp_Item = .SelectedCells(I).RowIndex Then
                        Is_Appear = True
                        Exit For
                    End If
                Next
                If Is_Appear = False Then
                    change_list.Add(.SelectedCells(I).RowIndex)
                End If
            Next

            ' Each distinct row that has a selected cell is toggled once, however many of its
            ' cells are selected.
            For Each eachitem As Integer In change_list
                ' The keyword is the item's text up to the first "(". If a cell already contains
                ' it, every occurrence is removed; otherwise it is appended. For example, with
                ' text "武器(W)" the keyword is "武器", and a cell "盾" becomes "盾武器", then "盾" again
                ' on the next press.
                If .Rows(eachitem).Cells(vData_Shortcut - 1).Value.ToString.Contains(Button_Array(Index - 1).ToString.Split("(")(0)) Then

                    .Rows(eachitem).Cells(vData_Shortcut - 1).Value = .Rows(eachitem).Cells(vData_Shortcut - 1).Value.ToString.Replace(Button_Array(Index - 1).ToString.Split("(")(0), "")

                Else

                    .Rows(eachitem).Cells(vData_Shortcut - 1).Value = .Rows(eachitem).Cells(vData_Shortcut - 1).Value.ToString & Button_Array(Index - 1).ToString.Split("(")(0)

                End If
                ' The toggled row is written back to its role right away.
                vData_Role(Find_Role_Index_With_ID(Me.DataGridView1.Rows(eachitem).HeaderCell.Value.ToString)) = Make_Single_Role(eachitem)

            Next
        End With
    End Sub
    ''' <summary>
    ''' Keys.A through Keys.Z equal the ASCII codes of "A" to "Z", so this is an identity mapping:
    ''' 'W' is 87, which is Keys.W. It only holds for uppercase letters and digits, which is why the
    ''' settings input is upper-cased first.
    ''' </summary>
    Private Function Convert_Keys_To_Char(ByVal Keys_Integer As Integer) As Char
        Return Chr(Keys_Integer)
    End Function
    ''' <summary>
    ''' Asc gives the character code, and callers add Keys.Control to it.
    ''' </summary>
    Private Function Convert_Char_To_Keys(ByVal Keys_Char As Char) As Integer
        Return Asc(Keys_Char)
    End Function
    ''' <summary>
    ''' One handler serves all ten items.
    ''' </summary>
    Private Sub 快捷1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 快捷1ToolStripMenuItem.Click, 快捷10ToolStripMenuItem.Click, 快捷2ToolStripMenuItem.Click, 快捷3ToolStripMenuItem.Click, 快捷4ToolStripMenuItem.Click, 快捷5ToolStripMenuItem.Click, 快捷6ToolStripMenuItem.Click, 快捷7ToolStripMenuItem.Click, 快捷8ToolStripMenuItem.Click, 快捷9ToolStripMenuItem.Click
        ' The slot number comes from the item's name: "快捷10ToolStripMenuItem" becomes "10", which
        ' converts to 10 and selects Button_Array(9).
        Button_Action(sender.Name.Replace("ToolStripMenuItem", "").Replace("快捷", ""))
    End Sub

    ''' <summary>
    ''' Renames one extra column. The selected cells must span exactly one column.
    ''' </summary>
    Private Sub 修改列标题ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 修改列标题ToolStripMenuItem.Click
        With Me.DataGridView1
            Dim change_list As New ArrayList
            If .SelectedCells.Count = 0 Then
                MsgBox("未选定单元格")
                Exit Sub
            End If
            For I As Integer = 0 To .SelectedCells.Count - 1
                Dim Is_Appear As Boolean = False
                For Each Temp_Item As Integer In change_list
                    If Temp_Item = .SelectedCells(I).ColumnIndex Then
                        Is_Appear = True
                        Exit For
                    End If
                Next
                If Is_Appear = False Then
                    change_list.Add(.SelectedCells(I).ColumnIndex)
                End If
            Next
            If change_list.Count <> 1 Then
                MsgBox("选定列过多或不足，请选定1列数据进行以进行编辑")
                Exit Sub
            End If
            ' Columns 0 to 2 cannot be renamed. The message lists titles 0 to 3.
            If change_list(0) < 3 Then
                Dim Temp_String As String = "以下列标题不支持修改:" & vbCrLf & "----------" & vbCrLf
                For I As Integer = 0 To 3
                    Temp_String &= vData_Title(I) & vbCrLf
                Next
                MsgBox(Temp_String)
                Exit Sub
            End If

            ' Edits only the title of the selected extra column, which is title index column + 1.
            ' A blank title (Cancel too) or one that exists leaves it as it was.
            Dim New_Title As String = InputBox("修改列标题", "修改警告", vData_Title(change_list(0) + 1)).Trim
            If New_Title <> "" And Array.IndexOf(vData_Title, New_Title) = -1 Then vData_Title(change_list(0) + 1) = New_Title

            Show_Data()
        End With
    End Sub

    ''' <summary>
    ''' The row index alone decides the shade: odd rows are LightCyan and even rows are White.
    ''' Because Show_Data re-adds every row, the stripes start fresh after each rebuild.
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        If e.RowIndex Mod 2 = 1 Then
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightCyan
        Else
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
        End If

    End Sub


    ''' <summary>
    ''' While the form is active, this keeps the form title and the main form's list selection in
    ''' step with the role under the first selected cell.
    ''' </summary>
    Private Sub Flush_Timer_Tick(sender As Object, e As EventArgs) Handles Flush_Timer.Tick

        If Me.DataGridView1.SelectedRows Is Nothing Then
            Exit Sub
        End If
        If Me.DataGridView1.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim My_Role_ID As Integer = Me.DataGridView1.Rows(Me.DataGridView1.SelectedCells(0).RowIndex).HeaderCell.Value
        Dim My_Role_Index_in_Data As Integer = Find_Role_Index_With_ID(My_Role_ID)
        Me.Text = "角色面板  [" & My_Role_ID.ToString & "] [" & vData_Role(My_Role_Index_in_Data).Role & "] [" & vData_Role(My_Role_Index_in_Data).Name & "]"
        ' The main list entry is found by rebuilding its exact text, "ID|Lv|Role|Name", with the
        ' ID padded to at least two digits: ID 7 gives "07". If the text differs in any way, the
        ' result is -1 and nothing is selected.
        Dim NeedIndex As Integer = MainForm.ListBox1.Items.IndexOf(Format(My_Role_ID, "0#") & "|" & vData_Role(My_Role_Index_in_Data).Lv.ToString & "|" & vData_Role(My_Role_Index_in_Data).Role & "|" & vData_Role(My_Role_Index_in_Data).Name)
        ' The selection is set only when it differs, so the main list's selection does not change
        ' again on every tick.
        If NeedIndex > -1 And MainForm.ListBox1.SelectedIndex <> NeedIndex Then
            MainForm.ListBox1.SelectedIndex = NeedIndex
        End If

    End Sub

    ''' <summary>
    ''' The timer runs only while this form is active; Activated starts it again.
    ''' </summary>
    Private Sub RoleEditForm_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Me.Flush_Timer.Enabled = False
        Me.Flush_Timer.Stop()
    End Sub

    Private Sub RoleEditForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Flush_Timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Round-trips the grid through a new Excel workbook. The header texts go in row 1 and the data
    ''' from row 2, with every cell set to text format. A modal message box then waits while the
    ''' user edits, and the same ranges are read back.
    ''' </summary>
    Private Sub 使用Excel编辑数据ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 使用Excel编辑数据ToolStripMenuItem.Click
        If MsgBox("警告，使用Excel编辑数据时，禁止以下操作：" & vbCrLf & "1.禁止新增行：新增行数将会忽略" & vbCrLf & "2.禁止新增列：新增列数将会忽略" & vbCrLf & "3.禁止修改列标题：标题修改将会忽略" & vbCrLf & vbCrLf & "如需执行上述操作，请在使用Excel编辑前，在程序内执行" & vbCrLf, MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        Try
            MsgBox("【禁止关闭Excel】！！！！" & vbCrLf & "【禁止关闭Excel】！！！！" & vbCrLf & "【禁止关闭Excel】！！！！" & vbCrLf & "数据编辑完毕，单击程序页面提交，关闭Excel后数据将会丢失")
            Dim objExcel As New Microsoft.Office.Interop.Excel.Application
            objExcel.Workbooks.Add()
            objExcel.Visible = True
            With Me.DataGridView1
                For I As Integer = 0 To .ColumnCount - 1
                    ' The "@" format makes Excel keep values such as IDs and levels as text
                    ' instead of converting them.
                    objExcel.ActiveWorkbook.ActiveSheet.Cells(1, I + 1).NumberFormatLocal = "@"
                    objExcel.ActiveWorkbook.ActiveSheet.Cells(1, I + 1).Value = .Columns(I).HeaderText
                Next
                For I As Integer = 0 To .RowCount - 1
                    For j As Integer = 0 To .ColumnCount - 1
                        objExcel.ActiveWorkbook.ActiveSheet.Cells(I + 2, j + 1).NumberFormatLocal = "@"
                        objExcel.ActiveWorkbook.ActiveSheet.Cells(I + 2, j + 1).value = .Rows(I).Cells(j).Value
                    Next
                Next
                ' This MsgBox blocks until the user confirms, so everything after it reads what
                ' the user entered in Excel.
                MsgBox("数据编辑完毕后，单击确定提交")
                For I As Integer = 0 To .RowCount - 1
                    For j As Integer = 0 To .ColumnCount - 1
                        ' Only the original rows and columns are read back, so added rows or
                        ' columns are ignored and header changes are never read. Each row is
                        ' written back after each cell.
                        .Rows(I).Cells(j).Value = objExcel.ActiveWorkbook.ActiveSheet.cells(I + 2, j + 1).Value
                        vData_Role(Find_Role_Index_With_ID(Me.DataGridView1.Rows(I).HeaderCell.Value.ToString)) = Make_Single_Role(I)
                    Next
                Next
            End With
            Show_Role_List()
            ' Alerts are turned off so Quit closes the unsaved workbook without asking to save it.
            objExcel.DisplayAlerts = False
            objExcel.Quit()
        Catch ex As Exception
            MsgBox("程序异常，请检查是否有误操作，请检测本机是否已安装Microsoft Office Excel，不支持WPS、LibreOffice等表格编辑器" & vbCrLf & "若确认安装，请先运行一次再使用本功能" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Opens RoleSortForm with one row per role: Role, Name, old ID and a proposed ID numbered from
    ''' 1. On submit, the roles are reordered to match the sorted rows, each one gets the ID from
    ''' column 3, and every vData_Data record follows its role's new ID.
    ''' </summary>
    Private Sub 调整角色顺序及IDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 调整角色顺序及IDToolStripMenuItem.Click
        Dim My_Form = New RoleSortForm
        With My_Form.DataGridView1
            .Rows.Clear()
            Dim My_ID As Integer = 1

            For Each Temp_Data As My_Role_Type In vData_Role
                .Rows.Add(Temp_Data.Role, Temp_Data.Name, Temp_Data.ID, My_ID.ToString)
                My_ID += 1
            Next
        End With
        My_Form.ShowDialog()
        If My_Form.Submit = True Then
            Dim My_Sorted_Role As New ArrayList
            With My_Form.DataGridView1
                ' Each sorted row finds its role by its old ID in column 2, so the order of the
                ' new list is the order of the sorted grid.
                For I As Integer = 0 To .Rows.Count - 1
                    Dim My_index As Integer = Find_Role_Index_With_ID(.Rows(I).Cells(2).Value)
                    Dim My_Temp_Role As My_Role_Type = vData_Role(My_index)
                    My_Temp_Role.ID = .Rows(I).Cells(3).Value
                    My_Sorted_Role.Add(My_Temp_Role)
                Next
                ' The new order is copied back element by element, which relies on the sort form
                ' keeping exactly one row per role.
                For I As Integer = 0 To vData_Role.Count - 1
                    vData_Role(I) = My_Sorted_Role(I)
                Next

                ' Only IDs that actually changed are recorded, as parallel lists of old and new
                ' values.
                Dim Changed_ID_Old As New ArrayList
                Dim Changed_ID_New As New ArrayList
                For I As Integer = 0 To .Rows.Count - 1
                    If .Rows(I).Cells(2).Value <> .Rows(I).Cells(3).Value Then
                        Changed_ID_Old.Add(.Rows(I).Cells(2).Value)
                        Changed_ID_New.Add(.Rows(I).Cells(3).Value)
                    End If
                Next
                My_Sorted_Role.Clear()

                For I As Integer = 0 To vData_Data.Count - 1
                    Dim My_Temp_Data As My_Data_Type = vData_Data(I)
                    If Changed_ID_Old.Contains(My_Temp_Data.Role_ID) Then
                        ' The first matching pair wins and the loop stops, so each record is
                        ' remapped once from its old ID. With 1→2 and 2→3, a record with ID 1
                        ' becomes 2, not 3.
                        For J As Integer = 0 To Changed_ID_Old.Count - 1
                            If Changed_ID_Old(J) = My_Temp_Data.Role_ID Then
                                My_Temp_Data.Role_ID = Changed_ID_New(J)
                                Exit For
                            End If
                        Next
                    End If
                    My_Sorted_Role.Add(My_Temp_Data)
                Next

                For I As Integer = 0 To vData_Data.Count - 1
                    vData_Data(I) = My_Sorted_Role(I)
                Next
            End With
        End If

        ' Both views are refreshed whether the sort was submitted or cancelled.
        Show_Data()
        Show_Role_List()
    End Sub


End Class
