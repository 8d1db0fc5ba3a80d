' Stand-in for the cloud storage at http://oss-dnf.example/, which can't be had here. Usage:
' OssServer.exe FOLDER PORT. It listens on http://+:PORT/, so requests sent through http_proxy
' reach it: GET of a name returns the file of that path under FOLDER (404 when there is none), PUT
' stores the body there, making folders as needed.
Module OssServer
    Sub Main(ByVal Args() As String)
        Dim Root As String = IO.Path.GetFullPath(Args(0))
        Dim Listener As New Net.HttpListener
        Listener.Prefixes.Add("http://+:" & Args(1) & "/")
        Listener.Start()
        Console.WriteLine("serving " & Root & " on port " & Args(1))
        Do
            Dim Context As Net.HttpListenerContext = Listener.GetContext()
            Try
                Dim File As String = IO.Path.Combine(Root, Uri.UnescapeDataString(Context.Request.Url.AbsolutePath.TrimStart("/"c)))
                Select Case Context.Request.HttpMethod
                    Case "GET"
                        If IO.File.Exists(File) Then
                            Dim Bytes() As Byte = IO.File.ReadAllBytes(File)
                            Context.Response.ContentLength64 = Bytes.Length
                            Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                        Else
                            Context.Response.StatusCode = 404
                        End If
                    Case "PUT"
                        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(File))
                        Using Output As IO.FileStream = IO.File.Create(File)
                            Context.Request.InputStream.CopyTo(Output)
                        End Using
                    Case Else
                        Context.Response.StatusCode = 405
                End Select
            Catch ex As Exception
                Context.Response.StatusCode = 500
            Finally
                Context.Response.Close()
            End Try
        Loop
    End Sub
End Module
