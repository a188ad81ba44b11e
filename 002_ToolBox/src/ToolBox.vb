' Defines a shared contract for text-file tools that report progress through events, plus three
' tools built on it. The caller passes positional arguments to SetArguments, then calls DoWork,
' which runs on the calling thread. DoWork reads the input, writes a new file named from the root
' path, the tool name and eight random characters, and raises ProgressMessage and ProgressValue
' along the way before WorkComplete. CancelWork only sets a flag that each loop checks on every
' pass. One tool ends LF-separated records with CRLF, one tags each record by whether its key
' field appears in a second file, and one sorts records by a chosen field as text, number or date.
Imports System.Text

''' <summary>
''' Each member has an explicit value, so reordering the members does not change the integer any
''' member maps to.
''' </summary>
Public Enum ToolBoxTool
    FileACUpdate = 0
    FileBulkEmail = 1
    FileMod10 = 2
    FileJoin = 3
    FileLayout = 4
    FilePad = 5
    FilePurge = 6
    FileSplitRnd = 7
    FileSplit = 8
    FileUnique = 9
    FileFindReplace = 10
    FileDupCheck = 11
    FileNumberCleaner = 12
    FileZoneUpdate = 13
    FileUnixWindows = 14
    FileSort = 15
End Enum

#Region "File Menu"

''' <summary>
''' The meaning and order of the SetArguments values are set by each implementation, not by this
''' contract; in the classes here DoWork runs to the end on the caller's thread and reports only
''' through these events.
''' </summary>
Public Interface IToolboxTool
    ReadOnly Property ToolName() As String
    ReadOnly Property Running() As Boolean
    Event ProgressMessage(ByVal msg As String)
    Event ProgressValue(ByVal value As Single)
    Event WorkItemCompleted()
    Event WorkComplete()
    Sub DoWork()
    Sub CancelWork()
    Sub SetArguments(ByVal ParamArray arg() As Object)

End Interface

''' <summary>
''' Lossy Conversion from *nix newline separator to windows
''' </summary>
Public Class UnixToWindows
    Implements IToolboxTool

    Private mFileToConvert As String
    Private mWSRootPath As String
    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False
    Private mToolName As String = "Unix2Win"

    Public Event ProgressMessage(ByVal message As String) Implements IToolboxTool.ProgressMessage
    Public Event ProgressValue(ByVal value As Single) Implements IToolboxTool.ProgressValue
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
        ' The root path is joined to the file name without a separator, so it must already end
        ' with one for the output to land inside that folder.
        mWSRootPath = CType(arg(0), String)
        mFileToConvert = CType(arg(1), String)
    End Sub

    Public Sub DoWork() Implements IToolboxTool.DoWork
        Dim iChar As Integer

        Dim iFileSize As Long = 0
        Dim iReadPos As Long = 0
        Dim OutputFile As String
        Dim sbRecBuild As New System.Text.StringBuilder
        Dim reader As System.IO.StreamReader = Nothing
        Dim writer As System.IO.StreamWriter = Nothing
        Dim stw As New Stopwatch

        ' With root "C:\ws\" the output is "C:\ws\Unix2Win_" plus eight characters from
        ' StringEx.RandomString plus ".txt".
        OutputFile = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        Try

            stw.Start() 'start the watch

            reader = System.IO.File.OpenText(mFileToConvert)
            writer = System.IO.File.CreateText(OutputFile)
            writer.NewLine = ControlChars.CrLf

            Dim fiFileInuse As New System.IO.FileInfo(mFileToConvert)

            ' The byte length is the denominator for progress while iReadPos counts characters, so
            ' multi-byte text reports less than the true share; an empty file never enters the
            ' loop, so no division by zero happens.
            iFileSize = fiFileInuse.Length
            RaiseEvent ProgressMessage("Reading file.")

            Do While reader.Peek() <> -1
                If mCancelWork Then Exit Do
                ' CR gets no special handling: it is appended to the record like any other
                ' character.
                iChar = reader.Read()
                iReadPos = iReadPos + 1

                ' Each LF ends a record, and WriteLine writes it with CRLF, whatever the platform's
                ' newline. All other characters are copied one by one; a last record with no LF
                ' is written after the loop as it stands.
                If iChar = 10 Then
                    If sbRecBuild IsNot Nothing Then
                        writer.WriteLine(sbRecBuild.ToString)
                    End If
                    sbRecBuild = New StringBuilder
                Else
                    sbRecBuild.Append(ChrW(iChar))
                End If
                ' Progress is raised every 1024 characters; at character 1024 of a 4096-byte file
                ' it reports 25.
                If iReadPos Mod 1024 = 0 Then
                    RaiseEvent ProgressValue((iReadPos / iFileSize) * 100)
                End If
            Loop
            writer.Write(sbRecBuild.ToString)
            reader.Close()
            ' Clearing the reference keeps the Finally block from closing the reader a second
            ' time.
            reader = Nothing

            stw.Stop() 'stop it and show what happened
            RaiseEvent ProgressMessage("Elapsed Time: " & stw.ElapsedMilliseconds.ToString & " ms")
            ' WorkComplete is raised before Finally flushes and closes the writer, so the output
            ' file is still open while handlers run. After a cancel this path still runs, and the
            ' output holds only what was read.
            RaiseEvent WorkComplete()

        Catch ex As Exception
            RaiseEvent ProgressMessage("(ERROR) " & ex.Message)
            ' WorkComplete is raised on failure too, so a caller waiting for it is not left
            ' hanging; any partly written output file stays on disk.
            RaiseEvent WorkComplete()
        Finally
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            End If

            If reader IsNot Nothing Then
                reader.Close()
            End If

        End Try
    End Sub

End Class
#End Region

#Region "File"
Public Class FilePurge
    Implements IToolboxTool

    ''' <summary>
    ''' Field positions are 1-based: the field read is index position minus 1.
    ''' </summary>
    Private mPurgePos As Integer
    Private mPurgeFile As String
    Private mFileToWorkOnPos As Integer
    Private mFileToWorkOn As String

    Private mWSRootPath As String
    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False
    Private mToolName As String = "Purge"


    Public Event WorkComplete() Implements IToolboxTool.WorkComplete
    Public Event WorkItemCompleted() Implements IToolboxTool.WorkItemCompleted
    Public Event ProgressMessage(ByVal message As String) Implements IToolboxTool.ProgressMessage
    Public Event ProgressValue(ByVal value As Single) Implements IToolboxTool.ProgressValue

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
    ''' Runs two passes. First it loads the key field of every record in the purge file, lowercased,
    ''' into a sorted list. Then it copies each record of the work file with a quoted "Match" or
    ''' "Not Found" column appended. Because both sides are lowercased, "SMITH" in the work file
    ''' matches "smith" in the purge list.
    ''' </summary>
    Public Sub DoWork() Implements IToolboxTool.DoWork

        Dim iColumnCount As Integer?
        Dim lstPurge As List(Of String)
        Dim iFileSizeWork As Long = 0
        Dim iLineWarnings As Integer = 0
        Dim iReadPos As Long = 0
        Dim iLineNumber As Integer = 0
        Dim strLine As String = String.Empty
        Dim stw As New Stopwatch
        Dim strPurgeFields() As String
        Dim strFields() As String
        Dim reader As System.IO.StreamReader = Nothing
        Dim writer As System.IO.StreamWriter = Nothing
        Dim OutputFile As String

        OutputFile = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        stw.Start() 'start the watch
        lstPurge = New List(Of String)
        ' The preset capacity only saves regrowth for the first 25000 keys; the list still grows
        ' past it.
        lstPurge.Capacity = 25000

'Purge file
        Try
            iFileSizeWork = New System.IO.FileInfo(mPurgeFile).Length

            reader = System.IO.File.OpenText(mPurgeFile)
            writer = System.IO.File.CreateText(OutputFile)
            iLineNumber = 0

            RaiseEvent ProgressMessage("Loading Purge file.")
            Do While reader.Peek() <> -1
                If mCancelWork Then Exit Do
                strLine = reader.ReadLine
                ' The position is an estimate that counts two characters per line ending and is
                ' used only for the progress figure.
                iReadPos += (strLine.Length + 2)
                ' Control characters are stripped after the length is counted, and the stripped
                ' line is what gets split and written.
                strLine = StringEx.StripControlChars(strLine, False)
                iLineNumber += 1
                If iLineNumber Mod 50 = 0 Then
                    RaiseEvent ProgressValue((iReadPos / iFileSizeWork) * 100)
                End If
                ' Lines that are empty after stripping are skipped before the column check, so
                ' they neither set nor break the column count.
                If strLine = String.Empty Then Continue Do
                strPurgeFields = StringEx.SplitQuoted(strLine, ",", """")

                If iColumnCount IsNot Nothing Then
                    If strPurgeFields.GetLength(0) <> iColumnCount Then
                        RaiseEvent ProgressMessage("Purge file is malformed at line " & iLineNumber.ToString & ", Run FilePad to fix.")
                        writer.Flush()
                        writer.Close()
                        reader.Close()
                        writer = Nothing
                        reader = Nothing
                        System.IO.File.Delete(OutputFile)
                        ' Leaving the Try skips the sort and the second pass; the code after End
                        ' Try still reports warnings and time and raises WorkComplete.
                        Exit Try
                    End If
                Else ' First record  Storing amount of Columns in each
                    ' The first non-empty record fixes the field count that every later record
                    ' must match.
                    iColumnCount = strPurgeFields.GetLength(0)
                End If

                ' A record with fewer fields than the key position is counted as a warning and
                ' left out. A position of 0 or less is not checked here: indexing position minus 1
                ' throws, and the Catch reports it.
                If mPurgePos > strPurgeFields.GetLength(0) Then
                    iLineWarnings += 1
                Else
                    lstPurge.Add(strPurgeFields(mPurgePos - 1).ToLower)
                End If
            Loop
            reader.Close()
            RaiseEvent ProgressMessage("Sorting Purge file.")
            ' Sort and the later BinarySearch both use the default string comparer, which
            ' BinarySearch requires to find items correctly.
            lstPurge.Sort()

            RaiseEvent ProgressMessage("Loading file to purge.")
            iFileSizeWork = New System.IO.FileInfo(mFileToWorkOn).Length
            iReadPos = 0
            reader = System.IO.File.OpenText(mFileToWorkOn)

            iLineNumber = 0
            ' Resetting the count lets the work file have a different field count from the purge
            ' file.
            iColumnCount = Nothing
            Do While reader.Peek() <> -1
                If mCancelWork Then Exit Do
                strLine = reader.ReadLine
                iReadPos += (strLine.Length + 2)
                strLine = StringEx.StripControlChars(strLine, False)
                iLineNumber += 1
                If iLineNumber Mod 50 = 0 Then
                    RaiseEvent ProgressValue((iReadPos / iFileSizeWork) * 100)
                End If
                If strLine = String.Empty Then Continue Do
                strFields = StringEx.SplitQuoted(strLine, ",", """")

                If iColumnCount IsNot Nothing Then
                    If strFields.GetLength(0) <> iColumnCount Then
                        RaiseEvent ProgressMessage("File is malformed at line " & iLineNumber.ToString & ", Run FilePad to fix.")
                        writer.Flush()
                        writer.Close()
                        reader.Close()
                        writer = Nothing
                        reader = Nothing
                        System.IO.File.Delete(OutputFile)

                        ' This pass leaves only the loop, so the stopwatch is stopped; with both
                        ' references cleared, Finally skips them.
                        Exit Do
                    End If
                Else ' First record  Storing amount of Columns in each
                    iColumnCount = strFields.GetLength(0)
                End If

                If mFileToWorkOnPos > strFields.GetLength(0) Then
                    iLineWarnings += 1
                Else
                    ' BinarySearch returns an index of 0 or more when the key exists and a
                    ' negative number when it does not; duplicate keys in the list still count as
                    ' found.
                    If lstPurge.BinarySearch(strFields(mFileToWorkOnPos - 1).ToLower) > -1 Then
                        ' A warned record gets no output line, so the output can have fewer lines
                        ' than the input.
                        writer.WriteLine(strLine & ",""Match""")
                    Else
                        writer.WriteLine(strLine & ",""Not Found""")
                    End If
                End If
            Loop
            stw.Stop() 'stop it and show what happened

        Catch ex As Exception
            ' iLineNumber restarts for the second pass, so the line reported refers to whichever
            ' file was being read; the output file is kept.
            RaiseEvent ProgressMessage("(ERROR) at line " & iLineNumber.ToString & ". " & ex.Message)
        Finally
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            End If

            If reader IsNot Nothing Then
                reader.Close()
            End If

        End Try

        If iLineWarnings > 0 Then
            RaiseEvent ProgressMessage(iLineWarnings.ToString & " Warnings")
        End If
        RaiseEvent ProgressMessage("Elapsed Time: " & stw.ElapsedMilliseconds.ToString & " ms")
        RaiseEvent WorkComplete()

    End Sub
    ''' <summary>
    ''' Layout: 0 root path; 1 and 2 file paths; 3 and 4 IDs; 5 and 6 field positions for the files
    ''' in 1 and 2; 7 the selected ID. When the selected ID equals arg 3, the file in arg 1 is the
    ''' purge list, keyed at arg 5. Otherwise the roles swap: with arg 3 = 1 and arg 7 = 2, the file
    ''' in arg 2 is the purge list, keyed at arg 6.
    ''' </summary>
    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        Dim strPurgeFieldList As String
        Dim strFileToWorkOnList As String
        Dim iPurgeID As Integer
        Dim iOrigID As Integer
        Dim iPurgePos As Integer
        Dim iFileToWorkOnPos As Integer
        Dim iSelectedID As Integer

        strPurgeFieldList = CType(arg(1), String)
        strFileToWorkOnList = CType(arg(2), String)
        iPurgeID = CType(arg(3), Integer)
        iOrigID = CType(arg(4), Integer)
        iPurgePos = CType(arg(5), Integer)
        iFileToWorkOnPos = CType(arg(6), Integer)
        iSelectedID = CType(arg(7), Integer)
        mWSRootPath = CType(arg(0), String)
        'Setting file positions and IDs for processing.  If they are in the wrong order switching
        'them so the program works correctly

        If iPurgeID = iSelectedID Then
            mPurgeFile = strPurgeFieldList
            mPurgePos = iPurgePos
            mFileToWorkOnPos = iFileToWorkOnPos
            mFileToWorkOn = strFileToWorkOnList
        Else
            mPurgeFile = strFileToWorkOnList
            mPurgePos = iFileToWorkOnPos
            mFileToWorkOnPos = iPurgePos
            mFileToWorkOn = strPurgeFieldList
        End If

    End Sub

End Class
Public Class FileSort
    Implements IToolboxTool

    Private mDataType As Integer
    Private mFieldPos As Integer
    Private mFileToWorkOn As String

    Private mWSRootPath As String
    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False
    Private mToolName As String = "Sort"


    Public Event WorkComplete() Implements IToolboxTool.WorkComplete
    Public Event WorkItemCompleted() Implements IToolboxTool.WorkItemCompleted
    Public Event ProgressMessage(ByVal message As String) Implements IToolboxTool.ProgressMessage
    Public Event ProgressValue(ByVal value As Single) Implements IToolboxTool.ProgressValue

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
    ''' Loads every non-empty record into memory as a SortItem keyed by the chosen field, sorts the
    ''' list and writes the lines in key order. A cancel during loading still sorts and writes the
    ''' records read so far.
    ''' </summary>
    Public Sub DoWork() Implements IToolboxTool.DoWork

        Dim iColumnCount As Integer?
        Dim lstSort As List(Of SortItem)
        Dim iFileSizeWork As Long = 0
        Dim iLineWarnings As Integer = 0
        Dim iReadPos As Long = 0
        Dim iLineNumber As Integer = 0
        Dim strLine As String = String.Empty
        Dim stw As New Stopwatch
        Dim strFields() As String
        Dim reader As System.IO.StreamReader = Nothing
        Dim writer As System.IO.StreamWriter = Nothing
        Dim OutputFile As String

        OutputFile = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        stw.Start() 'start the watch
        lstSort = New List(Of SortItem)
        lstSort.Capacity = 25000

        Try
            iFileSizeWork = New System.IO.FileInfo(mFileToWorkOn).Length

            reader = System.IO.File.OpenText(mFileToWorkOn)
            writer = System.IO.File.CreateText(OutputFile)
            iLineNumber = 0

            RaiseEvent ProgressMessage("Loading file.")
            Do While reader.Peek() <> -1
                If mCancelWork Then Exit Do
                strLine = reader.ReadLine
                iReadPos += (strLine.Length + 2)
                strLine = StringEx.StripControlChars(strLine, False)
                iLineNumber += 1
                If iLineNumber Mod 50 = 0 Then
                    RaiseEvent ProgressValue((iReadPos / iFileSizeWork) * 100)
                End If
                If strLine = String.Empty Then Continue Do
                strFields = StringEx.SplitQuoted(strLine, ",", """")

                If iColumnCount IsNot Nothing Then
                    If strFields.GetLength(0) <> iColumnCount Then
                        RaiseEvent ProgressMessage("File is malformed at line " & iLineNumber.ToString & ", Run FilePad to fix.")
                        writer.Flush()
                        writer.Close()
                        reader.Close()
                        writer = Nothing
                        reader = Nothing
                        System.IO.File.Delete(OutputFile)

                        ' The output file is deleted, but the code after End Try still reports and
                        ' raises WorkComplete.
                        Exit Try 'Exit the Try because it needs to be closed and removed
                    End If
                Else ' First record  Storing amount of Columns in each
                    iColumnCount = strFields.GetLength(0)
                End If

                If mFieldPos > strFields.GetLength(0) Then
                    iLineWarnings += 1
                Else
                    Call lstSort.Add(New SortItem(strFields(mFieldPos - 1), mDataType, strLine))
                End If

            Loop

            RaiseEvent ProgressMessage("Sorting.")
            ' List.Sort is not stable, so records with equal keys may come out in a different
            ' order from the input.
            lstSort.Sort()

            Dim iSortedRecTotal As Integer = lstSort.Count
            Dim iSortedRecPos As Integer = 0
            For Each sItem As SortItem In lstSort
                If mCancelWork Then Exit For
                iSortedRecPos += 1
                ' The written line is the control-stripped copy, not the raw input line.
                writer.WriteLine(sItem.Line)
                If iSortedRecPos Mod 50 = 0 Then
                    RaiseEvent ProgressValue((iSortedRecPos / iSortedRecTotal) * 100)
                End If
            Next
            stw.Stop() 'stop it and show what happened

        Catch ex As Exception
            RaiseEvent ProgressMessage("(ERROR) at line " & iLineNumber.ToString & ". " & ex.Message)
        Finally
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            End If

            If reader IsNot Nothing Then
                reader.Close()
            End If

        End Try
        If iLineWarnings > 0 Then
            RaiseEvent ProgressMessage(iLineWarnings.ToString & " Warnings")
        End If
        RaiseEvent ProgressMessage("Elapsed Time: " & stw.ElapsedMilliseconds.ToString & " ms")
        RaiseEvent WorkComplete()

    End Sub

    ''' <summary>
    ''' Layout: 0 root path, 1 input file, 2 1-based field position, 3 key type (0 text, 1 numeric,
    ''' 2 date).
    ''' </summary>
    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        mWSRootPath = CType(arg(0), String)
        mFileToWorkOn = CType(arg(1), String)
        mFieldPos = CType(arg(2), Integer)
        mDataType = CType(arg(3), Integer)
    End Sub

    ''' <summary>
    ''' Turns the chosen field into a string key whose text order matches the wanted order for its
    ''' type, and keeps the full line for output.
    ''' </summary>
    Private Class SortItem
        Implements IComparable

        Private mKey As String
        Private mLine As String

        Public ReadOnly Property Key As String
            Get
                Return mKey
            End Get
        End Property
        Public ReadOnly Property Line() As String
            Get
                Return mLine
            End Get
        End Property

        Sub New(ByVal skey As String, ByVal iDataType As Integer, ByVal sLine As String)
            Dim strKey As String = String.Empty

            Try

                ' Any other type leaves the key empty, so all such records compare equal.
                Select Case iDataType
                    Case 0 'String
                        strKey = skey
                    Case 1 'Numeric
                        Dim sWork As String = StringEx.ReturnNumeric(skey)
                        ' The value from StringEx.ReturnNumeric is left-padded with zeros to 20
                        ' characters, so for plain digit strings text order equals numeric order:
                        ' "7" becomes 00000000000000000007 and sorts before 00000000000000000012.
                        ' PadLeft does not shorten longer values.
                        strKey = sWork.PadLeft(20, "0"c)
                    Case 2 'Date
                        Dim DateWork As Date 'Handles some diff dateformats
                        ' TryParse uses the current culture; formatting as yyyyMMdd makes text
                        ' order chronological but drops the time, so same-day records compare
                        ' equal.
                        If Date.TryParse(skey, DateWork) Then
                            strKey = DateWork.ToString("yyyyMMdd")
                        Else
                            ' An unparseable date gets 19000101, so it sorts before every parsed
                            ' date after 1900.
                            strKey = "19000101"
                        End If
                End Select

                mKey = strKey
                mLine = sLine
            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            If Not TypeOf obj Is SortItem Then Throw New Exception("Object is not MyObject")
            Dim o As SortItem = CType(obj, SortItem)
            ' String.CompareTo compares using the current culture, not ordinal code values, so
            ' text keys follow that culture's ordering rules.
            Return Me.Key.CompareTo(o.Key)
        End Function
    End Class

End Class
#End Region
