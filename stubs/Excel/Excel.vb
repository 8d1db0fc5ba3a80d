' Stand-in for Excel, a host program that can't be had here (no COM, no interop package): only the
' members that RoleEditForm calls. The active sheet is a tab-separated text file, one line a row,
' named by Sheet_File: written as cells are set and read as cells are read, so that what the user
' edits in that file while the program waits comes back into the program.
Public Class Application
    Public Shared Sheet_File As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "excel-sheet.tsv")
    Public Property Visible As Boolean
    Public Property DisplayAlerts As Boolean
    Public Property ActiveWorkbook As Workbook
    Public ReadOnly Property Workbooks As Workbooks

    Public Sub New()
        Workbooks = New Workbooks(Me)
    End Sub

    Public Sub Quit()
        ActiveWorkbook = Nothing
    End Sub
End Class

Public Class Workbooks
    Private ReadOnly Owner As Application

    Friend Sub New(ByVal Owner As Application)
        Me.Owner = Owner
    End Sub

    ''' <summary>A new workbook starts with an empty sheet file.</summary>
    Public Function Add() As Workbook
        IO.File.WriteAllText(Application.Sheet_File, "")
        Owner.ActiveWorkbook = New Workbook
        Return Owner.ActiveWorkbook
    End Function
End Class

Public Class Workbook
    Public ReadOnly Property ActiveSheet As New Worksheet
End Class

Public Class Worksheet
    Public ReadOnly Property Cells(ByVal Row As Integer, ByVal Column As Integer) As Range
        Get
            Return New Range(Row, Column)
        End Get
    End Property
End Class

Public Class Range
    Private ReadOnly Row As Integer
    Private ReadOnly Column As Integer
    ''' <summary>Kept but not applied: every cell of the sheet file is text.</summary>
    Public Property NumberFormatLocal As String

    Friend Sub New(ByVal Row As Integer, ByVal Column As Integer)
        Me.Row = Row
        Me.Column = Column
    End Sub

    Public Property Value As Object
        Get
            Dim Lines() As String = IO.File.ReadAllLines(Application.Sheet_File)
            If Row > Lines.Length Then Return ""
            Dim Cells() As String = Lines(Row - 1).Split(ControlChars.Tab)
            If Column > Cells.Length Then Return ""
            Return Cells(Column - 1)
        End Get
        Set(ByVal New_Value As Object)
            Dim Lines As New List(Of String)(IO.File.ReadAllLines(Application.Sheet_File))
            Do While Lines.Count < Row
                Lines.Add("")
            Loop
            Dim Cells As New List(Of String)(Lines(Row - 1).Split(ControlChars.Tab))
            Do While Cells.Count < Column
                Cells.Add("")
            Loop
            Cells(Column - 1) = If(New_Value Is Nothing, "", New_Value.ToString)
            Lines(Row - 1) = String.Join(ControlChars.Tab, Cells)
            IO.File.WriteAllLines(Application.Sheet_File, Lines)
        End Set
    End Property
End Class
