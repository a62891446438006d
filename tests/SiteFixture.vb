' Serves a copy of the built site (src/, with no database, so a fresh one is made) through ./start.sh on free
' loopback ports, for all the tests; stops it afterwards.
Public Class SiteFixture
    Implements IDisposable

    Public ReadOnly BaseUrl As String
    Private ReadOnly server As Process
    ''' <summary>
    ''' A new folder name per fixture, so runs never share a site copy.
    ''' </summary>
    Private ReadOnly siteCopy As String = IO.Path.Combine(IO.Path.GetTempPath(), "anaesthesia-site-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Dim root As String = AppContext.BaseDirectory
        ' Walks up from the test binaries until the folder holding start.sh is found.
        Do Until IO.File.Exists(IO.Path.Combine(root, "start.sh"))
            root = IO.Path.GetDirectoryName(root.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        CopySite(IO.Path.Combine(root, "src"), siteCopy)
        ' Two ports: one for HTTP and one for FastCGI, handed to start.sh through the environment.
        Dim port As Integer = FreePort(), fastCgiPort As Integer = FreePort()
        BaseUrl = "http://127.0.0.1:" & port
        Dim start As New ProcessStartInfo("bash", IO.Path.Combine(root, "start.sh")) With {.RedirectStandardOutput = True, .RedirectStandardError = True}
        start.Environment("SITE") = siteCopy
        start.Environment("PORT") = port.ToString()
        start.Environment("FASTCGI_PORT") = fastCgiPort.ToString()
        server = Process.Start(start)
        ' Reading both streams asynchronously keeps the redirected pipes drained so the server
        ' never blocks writing to them.
        server.BeginOutputReadLine()
        server.BeginErrorReadLine()
        Using client As New HttpClient()
            Dim deadline As Date = Date.Now.AddMinutes(3)
            ' Polls the sign-in page every half second; a refused connection surfaces from .Result
            ' as an AggregateException and is retried.
            Do
                Try
                    If client.GetAsync(BaseUrl & "/Login.aspx").Result.IsSuccessStatusCode Then Exit Do
                Catch ex As AggregateException
                End Try
                ' Gives up after three minutes or as soon as the script exits.
                If Date.Now > deadline OrElse server.HasExited Then Throw New InvalidOperationException("The site did not start.")
                Threading.Thread.Sleep(500)
            Loop
        End Using
    End Sub

    Private Shared Sub CopySite(source As String, target As String)
        For Each file As String In IO.Directory.GetFiles(source, "*", IO.SearchOption.AllDirectories)
            Dim relative As String = IO.Path.GetRelativePath(source, file)
            ' Build output, database files and the error log are skipped, so the copy starts with
            ' no database and a fresh one is made.
            If relative.StartsWith("obj") OrElse relative.EndsWith(".db") OrElse relative.EndsWith("ErrorLog.txt") Then Continue For
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(target, relative)))
            IO.File.Copy(file, IO.Path.Combine(target, relative))
        Next
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system choose a free port, which is read back and released.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The whole tree is killed because bash starts the server processes as its children.
        server.Kill(entireProcessTree:=True)
        server.WaitForExit()
        IO.Directory.Delete(siteCopy, True)
    End Sub
End Class

''' <summary>
''' Ties the "Site" collection to a single SiteFixture shared by every test class marked with it.
''' </summary>
<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
