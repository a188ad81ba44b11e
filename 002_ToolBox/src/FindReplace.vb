''' <summary>
''' Writes a copy of one text file to a new file under the workspace root, replacing every
''' case-insensitive match of a search string. SetArguments supplies the root path, input file,
''' search text and replacement in that order. DoWork then streams the file one line at a time, so a
''' match that spans a line break is never found.
''' </summary>
Public Class FindReplace

    Implements IToolboxTool

    Private mFind As String
    Private mReplace As String
    Private mFileTo As String
    Private mWSRootPath As String
    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False
    Private mToolName As String = "FindReplace"

    Public Event ProgressMessage(ByVal sMessage As String) Implements IToolboxTool.ProgressMessage
    Public Event ProgressValue(ByVal fValue As Single) Implements IToolboxTool.ProgressValue
    Public Event WorkItemCompleted() Implements IToolboxTool.WorkItemCompleted
    Public Event WorkComplete() Implements IToolboxTool.WorkComplete

    Public ReadOnly Property Running() As Boolean Implements IToolboxTool.Running
        Get
            Return mRunning
        End Get
    End Property

    Public ReadOnly Property ToolName() As String Implements IToolboxTool.ToolName
        Get
            Return mToolName
        End Get
    End Property

    Public Sub CancelWork() Implements IToolboxTool.CancelWork
        mCancelWork = True
    End Sub

    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        'strWSRootPath, strFileCon, txtWhatSelected.Text, txtWhatReplace.Text
        mWSRootPath = CStr(arg(0))
        mFileTo = CStr(arg(1))
        ' The search and replacement strings are plain text for Replace, not patterns.
        mFind = CStr(arg(2))
        mReplace = CStr(arg(3))
    End Sub

    Public Sub DoWork() Implements IToolboxTool.DoWork

        Dim Reader As System.IO.StreamReader = Nothing
        Dim Writer As System.IO.StreamWriter = Nothing
        Dim sw As New Stopwatch()
        'Time how long this tool took.

        Dim FileSize As Long
        Dim BytesRead As Long
        Dim Lines As Integer
        Dim sLine As String
        ' The root path is joined directly, so it needs a trailing separator; the name ends with
        ' eight random characters and .txt.
        Dim sOutputFile As String = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        Try
            sw.Start()
            Dim oFileInfo As New System.IO.FileInfo(mFileTo)
            ' Taken once as the denominator for the progress percentage.
            FileSize = oFileInfo.Length
            Reader = System.IO.File.OpenText(mFileTo)
            ' The output is opened before any line is read, so an error partway through leaves a
            ' partial file.
            Writer = System.IO.File.CreateText(sOutputFile)
            RaiseEvent ProgressMessage("Loading file.")
            Do While Reader.Peek <> -1
                If mCancelWork Then Exit Do

                sLine = Reader.ReadLine
                ' Line length plus two for CRLF only approximates bytes; other line endings or
                ' multibyte text make it drift.
                BytesRead += sLine.Length + vbCrLf.Length
                ' Stripping comes before replacement, so the search runs over the stripped line
                ' and that is what gets written.
                sLine = StringEx.StripControlChars(sLine, False)
                Lines += 1
                sLine = Replace(sLine, mFind, mReplace, Compare:=CompareMethod.Text)

                ' Matching ignores case; the rest of the line and the replacement keep theirs. An
                ' empty search string leaves the line as it is.
                Writer.WriteLine(sLine)

                ' Raised every 100 lines, so a short file can finish without any progress event.
                If Lines Mod 100 = 0 Then
                    ' Report progress based on percentage of Bytes processed:
                    RaiseEvent ProgressValue(BytesRead / FileSize * 100)
                End If
            Loop

            sw.Stop()
            RaiseEvent ProgressMessage("Elapsed Time: " & sw.ElapsedMilliseconds.ToString & " ms")
            RaiseEvent WorkComplete()

        Catch ex As Exception
            ' WorkComplete is raised after an error as well as on success, and a cancel reaches it
            ' through the success path.
            RaiseEvent ProgressMessage("(ERROR) " & ex.Message)
            RaiseEvent WorkComplete()
        Finally
            If Not Writer Is Nothing Then
                Writer.Flush()
                Writer.Close()
            End If
            If Not Reader Is Nothing Then
                Reader.Close()
            End If

        End Try

    End Sub

End Class
