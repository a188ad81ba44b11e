Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The updater's job, as Get Updates starts it, against an HTTP server on 127.0.0.1. Update.exe
''' ends at a message box, so the test reads the files it has left and then stops it.
''' </summary>
Public Class UpdateTests

    <Fact>
    Public Sub NewerVersion_ReplacesTheFileAndKeepsTheOldOne()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "UpdateTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' Update.exe and the libraries it loads, as the build puts them beside ToolBox.exe.
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(bin, "System.*.dll").Concat({Path.Combine(bin, "Update.exe")})
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
        Next
        File.WriteAllText(Path.Combine(folder, "zones.txt"), "old")

        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim url As String = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port.ToString & "/"
        probe.Stop()
        Dim server As New HttpListener()
        server.Prefixes.Add(url)
        server.Start()
        Dim serving As New Thread(
            Sub()
                Try
                    While True
                        Dim context As HttpListenerContext = server.GetContext()
                        Dim body As String = "new"
                        If context.Request.Url.AbsolutePath = "/update.txt" Then body = "4.0.0.1" & vbCrLf & url & "zones.txt,zones.txt" & vbCrLf
                        Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(body)
                        context.Response.ContentLength64 = bytes.Length
                        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                        context.Response.Close()
                    End While
                Catch ex As Exception
                    ' The listener was stopped.
                End Try
            End Sub)
        serving.IsBackground = True
        serving.Start()

        Dim updater As Process = Process.Start(Path.Combine(folder, "Update.exe"), "-v 4000 -u " & url & "update.txt")
        Try
            Dim waited As New Stopwatch
            waited.Start()
            While Not File.Exists(Path.Combine(folder, "restart")) AndAlso Not updater.HasExited AndAlso waited.Elapsed.TotalSeconds < 60
                Thread.Sleep(200)
            End While
            Assert.True(File.Exists(Path.Combine(folder, "restart")), "Update.exe left no restart marker.")
            Assert.Equal("new", File.ReadAllText(Path.Combine(folder, "zones.txt")))
            Assert.Equal("old", File.ReadAllText(Path.Combine(folder, "zones.bak")))
        Finally
            If Not updater.HasExited Then updater.Kill()
            server.Stop()
        End Try
    End Sub

End Class
