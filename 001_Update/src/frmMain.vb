Imports System.Net
Imports System.IO

Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim IntCurrentVersionNumber As Integer = 0
        Dim IntServerVersionNumber As Integer = 0

        Dim StrParams As String = String.Empty

        Dim l_sLine As String
        Dim l_sUpdateLines As List(Of String) = New List(Of String)

        Try

            ' The marker is removed at every start, so only a run that downloads at least one file
            ' leaves it behind.
            If System.IO.File.Exists(Application.StartupPath + "\restart") Then
                System.IO.File.Delete(Application.StartupPath + "\restart")
            End If
            'Get parameters
            For Each Arg As String In My.Application.CommandLineArgs
                StrParams += Arg + " "
            Next

            Dim StrServer As String
            Dim StrVersion As String
            Dim IndexServer As Integer
            Dim IndexVersion As Integer

            IndexVersion = StrParams.IndexOf("-v")
            IndexServer = StrParams.IndexOf("-u")
            StrVersion = StrParams.Substring(IndexVersion + 3, IndexServer - 4)
            ' Everything after "-u " is the URL, including the trailing space added by the loop
            ' above.
            StrServer = StrParams.Substring(IndexServer + 3)

            If Not Integer.TryParse(StrVersion, IntCurrentVersionNumber) Then
                MessageBox.Show("Invalid  current version number", "CALMETIX Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If


            If StrServer = String.Empty Then
                MessageBox.Show("Invalid  URL", "CALMETIX Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If

            ' A failed download throws into the outer Catch, which shows the error and closes the
            ' form.
            GetHTTPFile(StrServer, Application.StartupPath + "\update.tmp")

            If System.IO.File.Exists(Application.StartupPath + "\update.tmp") Then

                Using l_oReader As StreamReader = System.IO.File.OpenText(Application.StartupPath + "\update.tmp")

                    ' Blank lines are skipped, so list index 0 is the first non-blank line.
                    While l_oReader.Peek <> -1
                        l_sLine = l_oReader.ReadLine
                        If l_sLine <> String.Empty Then
                            l_sUpdateLines.Add(l_sLine)
                        End If
                    End While
                End Using


                ' The list needs a version line plus at least one file line.
                If l_sUpdateLines.Count >= 2 Then
                    'first line is version
                    IntServerVersionNumber = Integer.Parse(l_sUpdateLines(0).Replace(".", ""))

                    If IntCurrentVersionNumber < IntServerVersionNumber Then


                        For Idx As Integer = 1 To l_sUpdateLines.Count - 1

                            Dim StrFiles() As String
                            Dim StrLocalFile As String
                            Dim StrLocalBack As String


                            ' Each entry is "url,relativePath". A line without a comma makes
                            ' StrFiles(1) throw, and the outer Catch then abandons the remaining
                            ' entries.
                            StrFiles = l_sUpdateLines(Idx).Split(","c)

                            StrLocalFile = GetLocalPath(StrFiles(1))

                            ' "bin\app.exe" gives a backup "bin\app.bak". A name with no dot makes
                            ' LastIndexOf return -1, and Substring then throws.
                            StrLocalBack = GetLocalPath(StrFiles(1).Substring(0, StrFiles(1).LastIndexOf(".")) + ".bak")

                            If System.IO.File.Exists(StrLocalBack) Then System.IO.File.Delete(StrLocalBack)
                            ' RenameFile takes only a new name, not a path, so the backup stays in
                            ' the same folder as the file.
                            If IO.File.Exists(StrLocalFile) Then My.Computer.FileSystem.RenameFile(StrLocalFile, (New FileInfo(StrLocalBack)).Name)

                            'Now create a steam from http 
                            Try
                                ' A failure here is handled per file, so the loop goes on with the
                                ' next entry.
                                GetHTTPFile(StrFiles(0), StrLocalFile)
                                ' Rewritten after every successful download to mark that a restart
                                ' is needed.
                                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\restart", "", False)
                            Catch ex As Exception
                                'Drop a partial download and put back the old file, if there was one
                                If IO.File.Exists(StrLocalFile) Then IO.File.Delete(StrLocalFile)
                                If IO.File.Exists(StrLocalBack) Then My.Computer.FileSystem.RenameFile(StrLocalBack, (New FileInfo(StrLocalFile)).Name)
                                MessageBox.Show(ex.Message, "CALMETIX Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                        Next

                        MessageBox.Show("Updates will be complete when you restart your application ", "CALMETIX Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No updates available.", "CALMETIX Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show("Update file has an invalid format.", "CALMETIX Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            ' Reached on every path that does not throw, including when update.tmp is missing.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CALMETIX Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try


    End Sub


    Private Function GetLocalPath(ByVal relativeName As String) As String
        ' The trailing separator stops a sibling folder such as "C:\AppOther" from passing the
        ' prefix test against "C:\App".
        Dim baseDir As String = Path.GetFullPath(Application.StartupPath)
        If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseDir += Path.DirectorySeparatorChar
        ' GetFullPath resolves ".." segments, so "..\x.dll" lands outside the startup folder and
        ' fails the check below.
        Dim fullPath As String = Path.GetFullPath(Application.StartupPath + "\" + relativeName)
        If Not fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidOperationException("Invalid file name in update file: " + relativeName)
        End If
        Return fullPath
    End Function

    Private Sub GetHTTPFile(ByVal url As String, ByVal localName As String)
        Dim l_webRequest As WebRequest
        Dim l_webResponse As WebResponse
        Dim oReadStream As Stream = Nothing
        Dim oWriteStream As Stream = Nothing
        Dim oBuffer(1023) As Byte
        Dim intSize As Integer

        ' The form is shown from inside Load so the progress bar is visible during the download.
        ' DoEvents lets it repaint, because the download runs on the UI thread.
        Me.Show()

        Me.Text = "Downloading file ...."
        Application.DoEvents()

        Try
            'get a stream for downloading fromo the webrequest
            l_webRequest = System.Net.WebRequest.Create(url)
            'Get the response encapsulates the wen call 
            l_webResponse = l_webRequest.GetResponse()
            oReadStream = l_webResponse.GetResponseStream()

            'Set the length to a auto field; a response without a length (-1) leaves the bar empty
            ProgressBar1.Maximum = CInt(Math.Max(l_webResponse.ContentLength, 0))
            ProgressBar1.Value = 0
            Dim intCurPos As Integer = 0
            ' File.Create truncates any existing file at this path.
            oWriteStream = System.IO.File.Create(localName)

            Do
                ' Read returns 0 only at the end of the stream, which ends the loop.
                intSize = oReadStream.Read(oBuffer, 0, oBuffer.Length)

                If intSize > 0 Then
                    oWriteStream.Write(oBuffer, 0, intSize)
                    ' Progress advances by the full 1024-byte buffer per chunk. The check below
                    ' keeps Value inside the bar's range, so the bar stops short of full on the
                    ' last chunk.
                    intCurPos += oBuffer.Length
                    If intCurPos < ProgressBar1.Maximum Then
                        ProgressBar1.Value = intCurPos
                    End If

                    Application.DoEvents()
                End If

            Loop While intSize > 0

            oReadStream.Close()
            oWriteStream.Close()

        Catch ex As Exception
            Throw ex
        Finally
            ' The streams are closed in Finally as well, so they are released even when the
            ' download throws partway.
            If Not oReadStream Is Nothing Then oReadStream.Close()
            If Not oWriteStream Is Nothing Then oWriteStream.Close()
        End Try
    End Sub

End Class
