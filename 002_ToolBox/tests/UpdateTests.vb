Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The updater's job, as Get Updates starts it, against an HTTP server on 127.0.0.1. Update.exe
''' ends at a message box, so the test reads the files it has left and then stops it.
''' </summary>
Public Class UpdateTests

    ''' <summary>
    ''' zones.txt comes without a length, as a server that streams its answer sends it; the file
    ''' for data/pattern.txt is missing, so the old one is put back.
    ''' </summary>
    <Fact>
    Public Sub NewerVersion_ReplacesTheFilesAndPutsBackOneThatFails()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "UpdateTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' Update.exe and the libraries it loads, as the build puts them beside ToolBox.exe.
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(bin, "System.*.dll").Concat({Path.Combine(bin, "Update.exe")})
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
        Next
        File.WriteAllText(Path.Combine(folder, "zones.txt"), "old")
        Directory.CreateDirectory(Path.Combine(folder, "data"))
        File.WriteAllText(Path.Combine(folder, "data", "pattern.txt"), "old")
        Dim missingAsked As New ManualResetEvent(False)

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
                        Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes("new")
                        Select Case context.Request.Url.AbsolutePath
                            Case "/update.txt"
                                bytes = Text.Encoding.ASCII.GetBytes("4.0.0.1" & vbCrLf & url & "zones.txt,zones.txt" & vbCrLf & url & "missing.txt,data/pattern.txt" & vbCrLf)
                                context.Response.ContentLength64 = bytes.Length
                            Case "/zones.txt"
                                context.Response.SendChunked = True
                            Case Else
                                context.Response.StatusCode = 404
                                missingAsked.Set()
                        End Select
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
            Assert.True(missingAsked.WaitOne(30000), "Update.exe did not ask for the missing file.")
            waited.Restart()
            While Not File.Exists(Path.Combine(folder, "data", "pattern.txt")) AndAlso waited.Elapsed.TotalSeconds < 10
                Thread.Sleep(200)
            End While
            Assert.Equal("old", File.ReadAllText(Path.Combine(folder, "data", "pattern.txt")))
        Finally
            If Not updater.HasExited Then updater.Kill()
            server.Stop()
        End Try
    End Sub

End Class
