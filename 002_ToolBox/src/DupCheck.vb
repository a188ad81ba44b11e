''' <summary>
''' Flags each line of a comma-separated file as a duplicate or unique by the value in one chosen
''' field, and writes those lines to a new text file with the flag added as a last quoted field.
''' SetArguments must run first to supply the root path, the input file and the 1-based field
''' position. DoWork then makes two passes over the input. The first splits each non-empty line,
''' checks that all lines have the same field count and records each line's number and field value
''' as a DupItem. The values are sorted so equal ones sit together, each item's flag is stored by
''' line number, and the second pass rereads the file and labels lines from that map.
''' </summary>
Public Class DupCheck

    Implements IToolboxTool

    ''' <summary>
    ''' Pairs one line's number with its key field value; Duplicate starts False and is set only by
    ''' the scan after sorting.
    ''' </summary>
    Private Class DupItem
        Implements IComparable

        Public LineNumber As Integer
        Public Value As String

        Public Duplicate As Boolean

        Public Sub New(ByVal iLineNumber As Integer, ByVal sValue As String)
            LineNumber = iLineNumber
            Value = sValue
            Duplicate = False
        End Sub

        ''' <summary>
        ''' Orders by Value alone using String.CompareTo, which is culture-sensitive; line numbers
        ''' play no part, and anything other than a DupItem throws.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If Not TypeOf obj Is DupCheck.DupItem Then Throw New Exception("Object is not MyObject")

            Dim rhs As DupCheck.DupItem
            rhs = CType(obj, DupItem)
            Return Value.CompareTo(rhs.Value)

        End Function

    End Class

    Private mFileToDup As String
    Private mWSRootPath As String
    ''' <summary>
    ''' 1-based position of the field to check; DoWork reads arLine(mFieldPos - 1).
    ''' </summary>
    Private mFieldPos As Integer

    Private mRunning As Boolean = False
    ''' <summary>
    ''' Set by CancelWork; both read loops test it once per line, and nothing in this class clears
    ''' it.
    ''' </summary>
    Private mCancelWork As Boolean = False
    Private mToolName As String = "DupCheck"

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

    ''' <summary>
    ''' Arguments are positional: output root path, input file path, then the 1-based field
    ''' position; CStr and CInt throw if a value can't be converted.
    ''' </summary>
    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        mWSRootPath = CStr(arg(0))
        mFileToDup = CStr(arg(1))
        mFieldPos = CInt(arg(2))
    End Sub

    Public Sub DoWork() Implements IToolboxTool.DoWork

        Dim Reader As System.IO.StreamReader = Nothing
        Dim Writer As System.IO.StreamWriter = Nothing

        Dim sw As New Stopwatch()
        'Time how long this tool took.

        Dim DupList As New List(Of DupItem)
        ' Maps each recorded line number to its flag; line numbers are unique, so Add never meets
        ' a repeat key.
        Dim DupDict As New Dictionary(Of Integer, Boolean)
        Dim Lines As Integer
        Dim iSkipped As Integer
        Dim TotalBytes As Long
        Dim BytesRead As Long
        Dim sLine As String
        ' The root path is joined directly, so it needs a trailing separator, giving root +
        ' DupCheck_ + eight random characters + .txt.
        Dim sOutputFile As String = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        Try

            sw.Start()
            ' Preallocates room for 25000 items to cut reallocation while loading; the list still
            ' grows past that.
            DupList.Capacity = 25000
            TotalBytes = (New System.IO.FileInfo(mFileToDup)).Length
            Reader = System.IO.File.OpenText(mFileToDup)
            RaiseEvent ProgressMessage("Loading file.")

            Do While Reader.Peek <> -1
                If mCancelWork Then Exit Do

                sLine = Reader.ReadLine
                ' Adds the line's length plus two for the CRLF that ReadLine removed, so the count
                ' only approximates bytes.
                BytesRead += sLine.Length + vbCrLf.Length
                sLine = StringEx.StripControlChars(sLine, False)
                ' Counts every physical line, empty ones included, which keeps it in step with
                ' LineNumber in the export pass.
                Lines += 1

                If Lines Mod 100 = 0 Then
                    ' Report progress based on percentage of Bytes processed:
                    RaiseEvent ProgressValue(BytesRead / TotalBytes * 100)
                End If

                ' Lines that are empty after stripping get no DupItem, so they never reach DupDict
                ' or the output.
                If sLine = String.Empty Then
                    Continue Do
                Else

                    Dim arLine() As String
                    arLine = StringEx.SplitQuoted(sLine, ",", """")

                    'We define width when we read the first line of the file.
                    Dim iWidth As Integer?

                    'If our width is set then check that the new line is of the same width.
                    If iWidth.HasValue AndAlso arLine.GetLength(0) <> iWidth Then
                        ' A local declared in a loop body without an initializer keeps its value
                        ' between iterations in VB, so iWidth holds the first non-empty line's
                        ' field count and each later line is checked against it.
                        RaiseEvent ProgressMessage("File is malformed at line " & Lines.ToString() & ", Run FilePad to fix.")
                        Reader.Close()

                        ' Exit Try skips sorting, export and WorkComplete; Finally still runs,
                        ' closing the reader again, and no output file has been opened yet.
                        Exit Try
                    Else
                        iWidth = arLine.GetLength(0)
                    End If

                    'We're looking at specific fields here.
                    'If the field is there add it into our object.
                    If mFieldPos > arLine.GetLength(0) Then
                        ' A line with fewer fields than mFieldPos never enters DupDict, so it is
                        ' left out of the output.
                        iSkipped += 1
                    Else
                        DupList.Add(New DupItem(Lines, arLine(mFieldPos - 1)))
                    End If

                End If

            Loop

            Reader.Close()

            ' Sort the queue to prepare for step 2 in which we visit each item, looking 
            ' backward and forward for possible duplicate values, then if a duplicate
            ' is found set Duplicate to True in our DupItem object.
            RaiseEvent ProgressMessage("Sorting data.")
            ' Sorting puts equal values next to each other, which the neighbour scan below depends
            ' on.
            DupList.Sort()

            ' Step 2, search for duplicates
            RaiseEvent ProgressMessage("Performing duplicate check.")
            Dim i As Integer
            Dim iDuplicateCount As Integer
            Dim sVal As String
            Dim sValNext As String
            Dim Items As Integer = DupList.Count
            ' Every item is compared with the one after it and the one before, so each item of a
            ' run of equal values is a duplicate.
            For i = 0 To Items - 1 Step 1
                sVal = DupList(i).Value

                ' Check forward
                If i + 1 <= Items - 1 Then
                    sValNext = DupList(i + 1).Value
                    ' Tracing sorted values A, B, B, B, C: index 1 equals its next, index 2 its
                    ' next, and index 3 (in the Else branch) its previous, so all three B items
                    ' are flagged and iDuplicateCount is 3, the first copy included.
                    If sVal = sValNext OrElse (i > 0 AndAlso sVal = DupList(i - 1).Value) Then
                        DupList(i).Duplicate = True
                        iDuplicateCount += 1
                    End If
                    ' Unflagged items are stored too, so the export pass can label lines Unique.
                    DupDict.Add(DupList(i).LineNumber, DupList(i).Duplicate)
                    ' Progress here is the share of sorted items visited, raised every 1000 items.
                    If i Mod 1000 = 0 Then
                        RaiseEvent ProgressValue(i / Items * 100)
                    End If
                Else
                    ' Check backward
                    If i > 0 AndAlso sVal = DupList(i - 1).Value Then
                        DupList(i).Duplicate = True
                        iDuplicateCount += 1
                    End If
                    DupDict.Add(DupList(i).LineNumber, DupList(i).Duplicate)
                End If

            Next i
            RaiseEvent ProgressMessage(iDuplicateCount.ToString & " Duplicates.")
            ' Reopens the input from the start; Reader now refers to this stream, which Finally
            ' closes.
            Reader = System.IO.File.OpenText(mFileToDup)
            RaiseEvent ProgressMessage("Exporting Data.")
            Writer = System.IO.File.AppendText(sOutputFile)
            Dim sDup As String = String.Empty
            Dim LineNumber As Integer
            Do While Reader.Peek <> -1
                ' A cancel during the first pass leaves the flag set, so this loop stops at once
                ' while the sort, scan and WorkComplete still run.
                If mCancelWork Then Exit Do

                sLine = Reader.ReadLine

                sLine = StringEx.StripControlChars(sLine, True)
                ' Counted exactly as Lines was in the first pass, so it finds the flag recorded
                ' for this same physical line.
                LineNumber += 1

                If sLine <> String.Empty Then
                    ' Lines absent from DupDict, those empty or too short in the first pass, are
                    ' not written.
                    If DupDict.ContainsKey(LineNumber) = True Then
                        If DupDict.Item(LineNumber) = True Then
                            sDup = "Duplicate"
                        Else
                            sDup = "Unique"
                        End If
                        ' The original line is kept and the label is appended as one more quoted
                        ' field.
                        Writer.WriteLine(sLine & ",""" & sDup & """")
                    End If
                End If

                If LineNumber Mod 100 = 0 Then
                    ' Report progress based on percentage of lines processed:
                    RaiseEvent ProgressValue(LineNumber / Lines * 100)
                End If

            Loop

            sw.Stop()
            RaiseEvent ProgressMessage("Elapsed Time: " & sw.ElapsedMilliseconds.ToString & " ms")
            ' Raised when both passes finish, and after an error; malformed lines end without it.
            RaiseEvent WorkComplete()

        Catch ex As Exception
            ' Any exception, such as a missing input file, is reported as a message and still
            ' raises WorkComplete.
            RaiseEvent ProgressMessage("(ERROR) " & ex.Message)
            RaiseEvent WorkComplete()
        Finally
            ' Finally runs on success, error and the malformed-line exit alike, closing whichever
            ' streams were opened.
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
