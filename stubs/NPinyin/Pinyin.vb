' Stand-in for the NPinyin library, which no registry here serves: the two functions that DataView
' calls, doing the real work. Each character's reading comes from Pinyin.txt (one line a syllable,
' then its characters), made once from the Unicode Consortium's Unihan data: the kMandarin reading,
' without tone marks and with ü as v, of each character that has a kGB0 code.
Public Class Pinyin
    Private Shared Table As Dictionary(Of Char, String)

    Public Shared Function Convert_String_To_Pinyin_Full(ByVal str As String) As String
        Return Convert(str, False)
    End Function

    Public Shared Function Convert_String_To_Pinyin_First(ByVal str As String) As String
        Return Convert(str, True)
    End Function

    Private Shared Function Convert(ByVal str As String, ByVal First_Only As Boolean) As String
        If Table Is Nothing Then Table = Load_Table()
        Dim Result As New System.Text.StringBuilder
        Dim Reading As String = Nothing
        For Each Each_Char As Char In str
            If Table.TryGetValue(Each_Char, Reading) Then
                Result.Append(If(First_Only, Reading.Substring(0, 1), Reading))
            Else
                Result.Append(Each_Char)
            End If
        Next
        Return Result.ToString
    End Function

    Private Shared Function Load_Table() As Dictionary(Of Char, String)
        Dim New_Table As New Dictionary(Of Char, String)
        Using Reader As New IO.StreamReader(GetType(Pinyin).Assembly.GetManifestResourceStream("Pinyin.txt"), System.Text.Encoding.UTF8)
            Do While Reader.Peek >= 0
                Dim Parts() As String = Reader.ReadLine().Split(" "c)
                For Each Each_Char As Char In Parts(1)
                    New_Table(Each_Char) = Parts(0)
                Next
            Loop
        End Using
        Return New_Table
    End Function
End Class
