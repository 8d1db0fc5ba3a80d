Module Internet
    ' The cloud storage that holds the path list, the patch lists, the patches and DNF.cfg.
    Public Const OSS_URL As String = "http://oss-dnf.example/"

    ''' <summary>
    ''' Fetches a file of the cloud storage into File; False when that fails, and File stays as it
    ''' was: the download goes to a temporary file first, since a failed one deletes what it wrote.
    ''' </summary>
    Public Function Download_File(ByVal Name As String, ByVal File As String) As Boolean
        Dim Temp As String = IO.Path.GetTempFileName
        Try
            Using Client As New Net.WebClient
                Client.DownloadFile(OSS_URL & Name, Temp)
            End Using
            IO.File.Copy(Temp, File, True)
            Return True
        Catch ex As Exception
            PrintL("下载[" & Name & "]失败:" & ex.Message)
            Return False
        Finally
            IO.File.Delete(Temp)
        End Try
    End Function

    ''' <summary>
    ''' Puts File into the cloud storage under Name with HTTP PUT; False when that fails.
    ''' </summary>
    Public Function Send_File_To_OSS(ByVal File As String, ByVal Name As String) As Boolean
        Try
            Using Client As New Net.WebClient
                Client.UploadData(OSS_URL & Name, "PUT", IO.File.ReadAllBytes(File))
            End Using
            Return True
        Catch ex As Exception
            PrintL("上传[" & Name & "]失败:" & ex.Message)
            Return False
        End Try
    End Function
End Module
