''' <summary>
''' Concatenates several text files, in the order given, into one new output file under the
''' workspace root, line by line. SetArguments supplies the root path and the file array, and DoWork
''' first sums all input sizes so that progress covers the whole job. It then copies each file's
''' lines in turn through one shared writer.
''' </summary>
Public Class FileJoin

    Implements IToolboxTool

    Private mFiles() As String
    Private mWSRootPath As String
    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False
    Private mToolName As String = "FileJoin"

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
        'strWSRootPath, shell
        mWSRootPath = CStr(arg(0))
        ' arg(1) must already be a String array; CType throws on any other type.
        mFiles = CType(arg(1), String())
    End Sub

    Public Sub DoWork() Implements IToolboxTool.DoWork

        Dim Reader As System.IO.StreamReader = Nothing
        Dim Writer As System.IO.StreamWriter = Nothing
        Dim sw As New Stopwatch()
        'Time how long this tool took.

        Dim TotalBytes As Long
        Dim BytesRead As Long
        Dim Lines As Integer
        Dim sLine As String
        Dim sOutputFile As String = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        Try

            sw.Start()
            ' The output is created before the inputs are checked, so a missing input file still
            ' leaves an empty output file behind.
            Writer = System.IO.File.CreateText(sOutputFile)

            For Each sFile As String In mFiles
                ' Sizes are summed up front so the percentage below is of all files together, not
                ' of the current one.
                TotalBytes += (New System.IO.FileInfo(sFile)).Length
            Next

            RaiseEvent ProgressMessage("Appending.")

            For Each sFile As String In mFiles
                Reader = System.IO.File.OpenText(sFile)
                Do While Reader.Peek <> -1
                    ' Exit Do leaves only this file's loop; the For Each still opens each
                    ' remaining file, finds the flag set and closes it without copying.
                    If mCancelWork Then Exit Do

                    sLine = Reader.ReadLine
                    BytesRead += sLine.Length + vbCrLf.Length
                    Lines += 1
                    ' Lines are copied as read, and WriteLine ends each with the writer's newline,
                    ' so an input missing a final line break gains one.
                    Writer.WriteLine(sLine)

                    If Lines Mod 100 = 0 Then
                        ' Report progress based on percentage of Bytes processed:
                        RaiseEvent ProgressValue(BytesRead / TotalBytes * 100)
                    End If

                Loop
                ' Each file's lines reach disk before the next file is opened; Finally closes only
                ' the last reader.
                Writer.Flush()
                Reader.Close()
            Next

            sw.Stop()
            RaiseEvent ProgressMessage("Elapsed Time: " & sw.ElapsedMilliseconds.ToString & " ms")
            RaiseEvent WorkComplete()

        Catch ex As Exception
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
