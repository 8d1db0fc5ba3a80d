''' <summary>
''' Keeps the program's shared data in module-level lists (roles, equipment, holdings that link the
''' two by ID, and timed tasks), along with the role column titles and three settings, and moves it
''' all between memory and the files beside the program. Load_Data clears and refills everything
''' from the tab-separated files and Setting.ini. Save_Data writes it back in the same column order,
''' so the two must change together. The INI helpers read or rewrite a whole file for each key.
''' Show_Role_List and Show_Alarm_List rebuild MainForm's two lists from the current data, so they
''' must run after it changes.
''' </summary>
Module Code
    Structure My_Role_Type
        Dim ID As Integer
        Dim Role As String
        Dim Lv As Integer
        Dim Name As String
        ' One entry per extra title, vData_Title(4) onward.
        Dim ExData As ArrayList
    End Structure

    Structure My_Equip_Type
        Dim ID As Integer
        Dim Name As String
        Dim LV As Integer
        Dim Suite As String
        Dim Type As String
        Dim Part As String
        Dim Way As String
    End Structure

    ''' <summary>
    ''' Role_ID and Equip_ID hold the ID fields of a role and an equipment, not list positions;
    ''' Load_Data keeps a record even when no role or equipment has that ID.
    ''' </summary>
    Structure My_Data_Type
        Dim Role_ID As Integer
        Dim Equip_ID As Integer
        Dim Sum As Integer
    End Structure

    Structure My_Alarm_Type
        Dim Name As String
        Dim Info As String
        ''' <summary>
        ''' Save_Data writes both dates as yyyy-MM-dd, so after a reload they fall at midnight and
        ''' any time of day is gone.
        ''' </summary>
        Dim Start_date As Date
        Dim End_date As Date
    End Structure

    Public vData_Role As New List(Of My_Role_Type)
    Public vData_Equip As New List(Of My_Equip_Type)
    Public vData_Data As New List(Of My_Data_Type)
    Public vData_Alarm As New List(Of My_Alarm_Type)
    ' Index 0 is the ID title, 1 to 3 Role, Lv and Name, then the extra columns.
    Public vData_Title() As String
    ' The bound title index, -1 when none.
    Public vData_Shortcut As Integer = -1
    Public vData_Shortcut_Info As String = ""
    ' The cloud user whose files PatchForm and UserPatch read and write.
    Public EDITING_YUN_USER As String = ""
    Public Const DEBUG_MODE As Boolean = False

    ' The saved data, the settings and the log lie beside the program, as UTF-8 text.
    Private ReadOnly Data_Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Role_File As String = IO.Path.Combine(Data_Folder, "Role.txt")
    Public ReadOnly Equip_File As String = IO.Path.Combine(Data_Folder, "Equip.txt")
    Public ReadOnly Data_File As String = IO.Path.Combine(Data_Folder, "Data.txt")
    Public ReadOnly Alarm_File As String = IO.Path.Combine(Data_Folder, "Alarm.txt")
    Public ReadOnly Setting_File As String = IO.Path.Combine(Data_Folder, "Setting.ini")
    Public ReadOnly Log_File As String = IO.Path.Combine(Data_Folder, "Log.txt")

    Public Function Get_Time_Now() As String
        Return Format(Now, "yyyy-MM-dd HH:mm:ss")
    End Function

    Public Sub PrintL(ByVal str As String)
        ' Each call opens Log.txt, appends one line and closes it, creating the file when missing;
        ' an error while writing reaches the caller.
        IO.File.AppendAllText(Log_File, Get_Time_Now() & " " & str & vbNewLine)
    End Sub

    Public Function Find_Role_Index_With_ID(ByVal ID As Integer) As Integer
        ' FindIndex gives the first match or -1, so with a duplicate ID only the earliest role is
        ' found; Get_New_Role_ID relies on that to spot duplicates.
        Return vData_Role.FindIndex(Function(Role) Role.ID = ID)
    End Function

    Public Function Find_Equip_Index_With_ID(ByVal ID As Integer) As Integer
        Return vData_Equip.FindIndex(Function(Equip) Equip.ID = ID)
    End Function

    ''' <summary>
    ''' True when every non-empty keyword occurs in the text, ignoring case.
    ''' </summary>
    Public Function Find_Array_In_String(ByVal str As String, ByVal Keywords() As String) As Boolean
        For Each Keyword As String In Keywords
            ' An empty keyword, such as the one splitting "a  b" on spaces leaves, is skipped.
            ' Text "01|60|剑魂" with keywords {"剑魂", "", "60"} gives True, and with {"剑魂", "70"}
            ' gives False; no keywords at all gives True.
            If Keyword <> "" AndAlso str.IndexOf(Keyword, StringComparison.OrdinalIgnoreCase) = -1 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The highest ID + 1, or -1 when two roles share an ID.
    ''' </summary>
    Public Function Get_New_Role_ID() As Integer
        ' Starting at 0 makes an empty list give 1; roles with IDs 3 and 12 give 13.
        Dim Max_ID As Integer = 0
        For I As Integer = 0 To vData_Role.Count - 1
            ' A role whose first match lies at an earlier position shares its ID with that role:
            ' for IDs {1, 2, 1}, at I = 2 the lookup gives 0, so the duplicate is logged and -1
            ' returned, which callers must check before using the result as an ID.
            If Find_Role_Index_With_ID(vData_Role(I).ID) <> I Then
                PrintL("角色ID[" & vData_Role(I).ID.ToString & "]重复")
                Return -1
            End If
            Max_ID = Math.Max(Max_ID, vData_Role(I).ID)
        Next
        Return Max_ID + 1
    End Function

    Public Sub Show_Role_List()
        With MainForm.ListBox1
            .Items.Clear()
            For Each i As My_Role_Type In vData_Role
                ' The "0#" format pads the ID to at least two digits: 3 becomes "03", 12 stays
                ' "12" and 123 stays "123".
                .Items.Add(Format(i.ID, "0#") & "|" & i.Lv.ToString & "|" & i.Role & "|" & i.Name)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the main window's task list in the order of vData_Alarm.
    ''' </summary>
    Public Sub Show_Alarm_List()
        Dim tmp_date_str As String
        With MainForm.ListBox2
            .Items.Clear()
            For Each i As My_Alarm_Type In vData_Alarm
                ' A negative count of seconds means the end has passed. Dates read from the file
                ' fall at midnight, so a task ending today already shows as expired during that
                ' day.
                If DateDiff(DateInterval.Second, Now, i.End_date) < 0 Then
                    tmp_date_str = "已过期"
                Else
                    ' Seconds left divided by 86400 and rounded up give whole days: at 14:00, with
                    ' the end three days ahead at midnight, 208800 / 86400 = 2.42 shows as 3天.
                    tmp_date_str = CInt(Math.Ceiling(DateDiff(DateInterval.Second, Now, i.End_date) / 86400)).ToString & "天"
                End If
                .Items.Add(i.Name & "[" & tmp_date_str & "]")
            Next
        End With
    End Sub

    Public Function Convert_Object_To_String(ByVal obj As Object) As String
        If obj Is Nothing Then Return ""
        Return obj.ToString
    End Function

    Public Sub Set_Datagridview_DoubleBuffered(ByVal dgv As DataGridView)
        ' DoubleBuffered is a protected property of Control, so it is set through reflection with
        ' the Instance and NonPublic flags; the grid then paints to an off-screen buffer first,
        ' which cuts flicker.
        GetType(DataGridView).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(dgv, True, Nothing)
    End Sub

    Public Sub Save_Form_Info(ByVal frm As Form)
        ' Bounds are saved only in the Normal state, since a maximized or minimized window's
        ' bounds are not its restorable place; in those states the last saved values stay.
        If frm.WindowState <> FormWindowState.Normal Then Exit Sub
        WriteINI(Setting_File, frm.Name, "Left", frm.Left.ToString)
        WriteINI(Setting_File, frm.Name, "Top", frm.Top.ToString)
        WriteINI(Setting_File, frm.Name, "Width", frm.Width.ToString)
        WriteINI(Setting_File, frm.Name, "Height", frm.Height.ToString)
    End Sub

    Public Sub Load_Form_Info(ByVal frm As Form)
        Dim Width As String = ReadINI(Setting_File, frm.Name, "Width", "", 256)
        ' Width marks that a place was saved: with no section or a non-numeric width the form
        ' keeps its designed start position, while the other keys fall back to "0".
        If Not IsNumeric(Width) Then Exit Sub
        ' A manual start position makes the form keep the bounds set here rather than a place
        ' chosen by its start-position setting.
        frm.StartPosition = FormStartPosition.Manual
        frm.SetBounds(CInt(ReadINI(Setting_File, frm.Name, "Left", "0", 256)), CInt(ReadINI(Setting_File, frm.Name, "Top", "0", 256)), CInt(Width), CInt(ReadINI(Setting_File, frm.Name, "Height", "0", 256)))
    End Sub

    ''' <summary>
    ''' Reads a key of an INI file, or gives the default when the file, section or key is missing;
    ''' at most Size - 1 characters, as the Windows call does.
    ''' </summary>
    Public Function ReadINI(ByVal File As String, ByVal Section As String, ByVal Key As String, ByVal Default_Value As String, ByVal Size As Integer) As String
        If Not IO.File.Exists(File) Then Return Default_Value
        Dim In_Section As Boolean = False
        ' The whole file is read on each call. Each header switches In_Section on or off, so a
        ' section written twice is searched in both parts, and the first matching key wins.
        For Each Line As String In IO.File.ReadAllLines(File)
            Line = Line.Trim
            If Line.StartsWith("[") And Line.EndsWith("]") Then
                In_Section = String.Equals(Line.Substring(1, Line.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
            ElseIf In_Section And Line.Contains("=") Then
                If String.Equals(Line.Split("="c)(0).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                    ' The value is all the text after the first "=", so "Info=a=b" gives "a=b";
                    ' Left keeps at most Size - 1 characters, 255 for the Size of 256 used here.
                    Return Left(Line.Substring(Line.IndexOf("="c) + 1).Trim, Size - 1)
                End If
            End If
        Next
        Return Default_Value
    End Function

    ''' <summary>
    ''' Sets a key of an INI file, adding the section or the key when missing.
    ''' </summary>
    Public Sub WriteINI(ByVal File As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim Lines As New List(Of String)
        If IO.File.Exists(File) Then Lines.AddRange(IO.File.ReadAllLines(File))
        Dim Section_Line As Integer = Lines.FindIndex(Function(Line) String.Equals(Line.Trim, "[" & Section & "]", StringComparison.OrdinalIgnoreCase))
        If Section_Line = -1 Then
            Lines.Add("[" & Section & "]")
            Lines.Add(Key & "=" & Value)
        Else
            Dim I As Integer = Section_Line + 1
            Do While I < Lines.Count AndAlso Not Lines(I).Trim.StartsWith("[")
                ' A line without "=" is compared whole, so it only matches a key equal to that
                ' line.
                If String.Equals(Lines(I).Split("="c)(0).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                    Lines(I) = Key & "=" & Value
                    ' Only the first matching key is overwritten, and the file is written at once.
                    IO.File.WriteAllLines(File, Lines)
                    Exit Sub
                End If
                I += 1
            Loop
            ' A missing key goes at I, just before the next header or at the end, so it stays in
            ' this section: writing y=2 into "[A]", "x=1", "[B]" inserts it at index 2.
            Lines.Insert(I, Key & "=" & Value)
        End If
        ' The whole file is rewritten on every call, so Save_Form_Info reads and writes
        ' Setting.ini four times.
        IO.File.WriteAllLines(File, Lines)
    End Sub

    ''' <summary>
    ''' Reads the saved data and settings; a missing file is an empty list. Fields are separated by
    ''' tabs, one record a line; the role file starts with the titles line.
    ''' </summary>
    Public Sub Load_Data()
        ' Clearing first makes a second call replace the lists instead of adding to them.
        vData_Role.Clear()
        vData_Equip.Clear()
        vData_Data.Clear()
        vData_Alarm.Clear()
        Dim Role_Lines As List(Of String()) = Read_Data_File(Role_File)
        ' With no role file the four default titles are used and roles get no extra columns; the
        ' length of the titles line sets how many ExData entries every role gets.
        vData_Title = If(Role_Lines.Count > 0, Role_Lines(0), {"ID", "职业", "等级", "名称"})
        For Each Fields() As String In Role_Lines.Skip(1)
            Dim Role As My_Role_Type
            ' Text fields are converted implicitly to the Integer members, so a non-numeric ID or
            ' level, or a line of fewer than four fields, throws out of Load_Data with the lists
            ' partly filled.
            Role.ID = Fields(0)
            Role.Role = Fields(1)
            Role.Lv = Fields(2)
            Role.Name = Fields(3)
            Role.ExData = New ArrayList
            For I As Integer = 4 To vData_Title.Length - 1
                Role.ExData.Add(If(I < Fields.Length, Fields(I), ""))
            Next
            vData_Role.Add(Role)
        Next
        For Each Fields() As String In Read_Data_File(Equip_File)
            vData_Equip.Add(New My_Equip_Type With {.ID = Fields(0), .Name = Fields(1), .LV = Fields(2), .Suite = Fields(3), .Type = Fields(4), .Part = Fields(5), .Way = Fields(6)})
        Next
        For Each Fields() As String In Read_Data_File(Data_File)
            vData_Data.Add(New My_Data_Type With {.Role_ID = Fields(0), .Equip_ID = Fields(1), .Sum = Fields(2)})
        Next
        For Each Fields() As String In Read_Data_File(Alarm_File)
            ' CDate reads the date text by the current culture; the yyyy-MM-dd text that Save_Data
            ' writes comes back at midnight.
            vData_Alarm.Add(New My_Alarm_Type With {.Name = Fields(0), .Info = Fields(1), .Start_date = CDate(Fields(2)), .End_date = CDate(Fields(3))})
        Next
        vData_Shortcut = CInt(ReadINI(Setting_File, "Setting", "vData_Shortcut", "-1", 256))
        vData_Shortcut_Info = ReadINI(Setting_File, "Setting", "vData_Shortcut_Info", "", 256)
        EDITING_YUN_USER = ReadINI(Setting_File, "Setting", "EDITING_YUN_USER", "", 256)
    End Sub

    ''' <summary>
    ''' Gives the non-empty lines of a data file split into fields; no file gives none.
    ''' </summary>
    Private Function Read_Data_File(ByVal File As String) As List(Of String())
        Dim Records As New List(Of String())
        If Not IO.File.Exists(File) Then Return Records
        For Each Line As String In IO.File.ReadAllLines(File, System.Text.Encoding.UTF8)
            ' Only truly empty lines are skipped; an empty field between two tabs stays as "", so
            ' field positions hold.
            If Line <> "" Then Records.Add(Line.Split(vbTab))
        Next
        Return Records
    End Function

    Public Sub Save_Data()
        ' The titles line goes first so that Load_Data takes it back as vData_Title.
        Dim Lines As New List(Of String) From {String.Join(vbTab, vData_Title)}
        For Each i As My_Role_Type In vData_Role
            Dim Fields As New List(Of String) From {i.ID.ToString, i.Role, i.Lv.ToString, i.Name}
            For Each Each_Data As String In i.ExData
                Fields.Add(Each_Data)
            Next
            Lines.Add(String.Join(vbTab, Fields))
        Next
        IO.File.WriteAllLines(Role_File, Lines)
        ' An empty list leaves an empty file, which Read_Data_File reads back as no records.
        IO.File.WriteAllLines(Equip_File, vData_Equip.Select(Function(i) String.Join(vbTab, i.ID, i.Name, i.LV, i.Suite, i.Type, i.Part, i.Way)))
        IO.File.WriteAllLines(Data_File, vData_Data.Select(Function(i) String.Join(vbTab, i.Role_ID, i.Equip_ID, i.Sum)))
        IO.File.WriteAllLines(Alarm_File, vData_Alarm.Select(Function(i) String.Join(vbTab, i.Name, i.Info, Format(i.Start_date, "yyyy-MM-dd"), Format(i.End_date, "yyyy-MM-dd"))))
        WriteINI(Setting_File, "Setting", "vData_Shortcut", vData_Shortcut.ToString)
        WriteINI(Setting_File, "Setting", "vData_Shortcut_Info", vData_Shortcut_Info)
        WriteINI(Setting_File, "Setting", "EDITING_YUN_USER", EDITING_YUN_USER)
    End Sub
End Module
