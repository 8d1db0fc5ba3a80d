''' <summary>
''' The cloud storage stand-in (stubs/OssServer), started once on a free loopback port; the web
''' client is pointed at it as http_proxy would. Each test clears its folder and fills it.
''' </summary>
Friend Module Cloud
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "dnf-cloud-" & Guid.NewGuid.ToString("N"))
    Private Server As Process

    Public Sub Start()
        If Server Is Nothing Then
            Dim Free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            Free.Start()
            Dim Port As Integer = CType(Free.LocalEndpoint, Net.IPEndPoint).Port
            Free.Stop()
            IO.Directory.CreateDirectory(Folder)
            Dim Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OssServer.exe")
            Server = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ """ & Folder & """ " & Port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Server.StandardOutput.ReadLine()
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & Port)
        End If
        For Each Old As String In IO.Directory.GetFileSystemEntries(Folder)
            If IO.Directory.Exists(Old) Then IO.Directory.Delete(Old, True) Else IO.File.Delete(Old)
        Next
    End Sub

    ''' <summary>Stops the server after the tests that use it: under Mono the test host ends without ProcessExit.</summary>
    Public Class Server_Stop
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
            Server?.Kill()
            Server = Nothing
        End Sub
    End Class

    Public Sub Put(ByVal Name As String, ByVal Text As String, Optional ByVal Encoding As Text.Encoding = Nothing)
        Dim File As String = IO.Path.Combine(Folder, Name)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(File))
        IO.File.WriteAllText(File, Text, If(Encoding, New Text.UTF8Encoding(False)))
    End Sub

    Public Function Read(ByVal Name As String) As String
        Dim File As String = IO.Path.Combine(Folder, Name)
        Return If(IO.File.Exists(File), IO.File.ReadAllText(File), Nothing)
    End Function
End Module
