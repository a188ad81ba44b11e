Imports System.Text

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
''' Tools report through events. SetArguments must be called before DoWork, and each tool defines
''' its own argument array layout.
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
        mWSRootPath = CType(arg(0), String)
        mFileToConvert = CType(arg(1), String)
    End Sub

    Public Sub DoWork() Implements IToolboxTool.DoWork
        Dim rnt As Integer

        Dim iFileSize As Long = 0
        Dim iReadPos As Long = 0
        Dim OutputFile As String
        Dim sbRecBuild As New System.Text.StringBuilder
        Dim str1 As System.IO.StreamReader = Nothing
        Dim str2 As System.IO.StreamWriter = Nothing
        Dim stw As New Stopwatch

        ' The root path is joined without a separator, so it must already end with one.
        OutputFile = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        Try

            stw.Start() 'start the watch

            str1 = System.IO.File.OpenText(mFileToConvert)
            str2 = System.IO.File.CreateText(OutputFile)
            str2.NewLine = ControlChars.CrLf

            Dim fiFileInuse As New System.IO.FileInfo(mFileToConvert)

            iFileSize = fiFileInuse.Length
            RaiseEvent ProgressMessage("Reading file.")

            Do While str1.Peek() <> -1
                If mCancelWork Then Exit Do
                rnt = str1.Read()
                iReadPos = iReadPos + 1

                ' Each LF ends a record, and WriteLine writes it with CRLF, whatever the platform's
                ' newline. All other characters are copied one by one; a last record with no LF
                ' is written after the loop as it stands.
                If rnt = 10 Then
                    If sbRecBuild IsNot Nothing Then
                        str2.WriteLine(sbRecBuild.ToString)
                    End If
                    sbRecBuild = New StringBuilder
                Else
                    sbRecBuild.Append(ChrW(rnt))
                End If
                ' Progress is reported every 1024 characters. For example, 2048 characters read
                ' from a 10240-byte file gives 20.
                If iReadPos Mod 1024 = 0 Then
                    RaiseEvent ProgressValue((CDbl(iReadPos) / CDbl(iFileSize)) * 100)
                End If
            Loop
            str2.Write(sbRecBuild.ToString)
            str1.Close()
            str1 = Nothing

            stw.Stop() 'stop it and show what happened
            RaiseEvent ProgressMessage("Elapsed Time: " & stw.ElapsedMilliseconds.ToString & " ms")
            RaiseEvent WorkComplete()

        Catch ex As Exception
            RaiseEvent ProgressMessage("(ERROR) " & ex.Message)
            RaiseEvent WorkComplete()
        Finally
            If str2 IsNot Nothing Then
                str2.Flush()
                str2.Close()
            End If

            If str1 IsNot Nothing Then
                str1.Close()
            End If

        End Try
    End Sub

End Class
#End Region

#Region "File"
Public Class FilePurge
    Implements IToolboxTool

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

    Public Sub DoWork() Implements IToolboxTool.DoWork

        Dim iFiledColumnCount As Integer?
        Dim lstPurge As List(Of String)
        Dim iFileSizeWork As Long = 0
        Dim iLineWarnings As Integer = 0
        Dim iReadPos As Long = 0
        Dim strPosition As Integer = 0
        Dim strLine As String = String.Empty
        Dim stw As New Stopwatch
        Dim strStatusBuf() As String
        Dim strRecsReady() As String
        Dim str1 As System.IO.StreamReader = Nothing
        Dim str2 As System.IO.StreamWriter = Nothing
        Dim OutputFile As String

        OutputFile = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        stw.Start() 'start the watch
        lstPurge = New List(Of String)
        ' The list is presized only to limit regrowth. It still grows past 25000 entries when
        ' needed.
        lstPurge.Capacity = 25000

'Purge file
        Try
            iFileSizeWork = New System.IO.FileInfo(mPurgeFile).Length

            str1 = System.IO.File.OpenText(mPurgeFile)
            str2 = System.IO.File.CreateText(OutputFile)
            strPosition = 0

            RaiseEvent ProgressMessage("Loading Purge file.")
            Do While str1.Peek() <> -1
                If mCancelWork Then Exit Do
                strLine = str1.ReadLine
                ' This byte estimate assumes a two-character CRLF terminator. For example, "a,b"
                ' counts as 5 bytes. The percentage is therefore approximate for LF-only or
                ' multi-byte files.
                iReadPos += (strLine.Length + 2)
                strLine = StringEx.StripControlChars(strLine, False)
                ' Line numbers count blank lines too, so the numbers in messages match the
                ' physical lines of the file.
                strPosition += 1
                If strPosition Mod 50 = 0 Then
                    RaiseEvent ProgressValue((CDbl(iReadPos) / CDbl(iFileSizeWork)) * 100)
                End If
                If strLine = String.Empty Then Continue Do
                strStatusBuf = StringEx.SplitQuoted(strLine, ",", """")

                ' The first non-empty record fixes the column count. Any later record with a
                ' different count aborts the run and deletes the partial output.
                If iFiledColumnCount IsNot Nothing Then
                    If strStatusBuf.GetLength(0) <> CInt(iFiledColumnCount) Then
                        RaiseEvent ProgressMessage("Purge file is malformed at line " & strPosition.ToString & ", Run FilePad to fix.")
                        str2.Flush()
                        str2.Close()
                        str1.Close()
                        str2 = Nothing
                        str1 = Nothing
                        System.IO.File.Delete(OutputFile)
                        Exit Try
                    End If
                Else ' First record  Storing amount of Columns in each
                    iFiledColumnCount = strStatusBuf.GetLength(0)
                End If

                If mPurgePos > strStatusBuf.GetLength(0) Then
                    iLineWarnings += 1
                Else
                    ' Field positions are 1-based. A position of 1 selects the first column.
                    lstPurge.Add(strStatusBuf(mPurgePos - 1).ToLower)
                End If
            Loop
            str1.Close()
            RaiseEvent ProgressMessage("Sorting Purge file.")
            ' BinarySearch below only works on a list sorted with the same default string comparer
            ' it uses. Both values are lower-cased, so matching ignores case.
            lstPurge.Sort()

            RaiseEvent ProgressMessage("Loading file to purge.")
            iFileSizeWork = New System.IO.FileInfo(mFileToWorkOn).Length
            iReadPos = 0
            str1 = System.IO.File.OpenText(mFileToWorkOn)

            strPosition = 0
            ' The column count is reset because the file to purge may have a different width from
            ' the purge file.
            iFiledColumnCount = Nothing
            Do While str1.Peek() <> -1
                If mCancelWork Then Exit Do
                strLine = str1.ReadLine
                iReadPos += (strLine.Length + 2)
                strLine = StringEx.StripControlChars(strLine, False)
                strPosition += 1
                If strPosition Mod 50 = 0 Then
                    RaiseEvent ProgressValue((CDbl(iReadPos) / CDbl(iFileSizeWork)) * 100)
                End If
                If strLine = String.Empty Then Continue Do
                strRecsReady = StringEx.SplitQuoted(strLine, ",", """")

                If iFiledColumnCount IsNot Nothing Then
                    If strRecsReady.GetLength(0) <> CInt(iFiledColumnCount) Then
                        RaiseEvent ProgressMessage("File is malformed at line " & strPosition.ToString & ", Run FilePad to fix.")
                        str2.Flush()
                        str2.Close()
                        str1.Close()
                        str2 = Nothing
                        str1 = Nothing
                        System.IO.File.Delete(OutputFile)

                        Exit Do
                    End If
                Else ' First record  Storing amount of Columns in each
                    iFiledColumnCount = strRecsReady.GetLength(0)
                End If

                If mFileToWorkOnPos > strRecsReady.GetLength(0) Then
                    iLineWarnings += 1
                Else
                    ' A non-negative result means the key was found. A record with too few columns
                    ' for the field position is counted as a warning and left out of the output.
                    If lstPurge.BinarySearch(strRecsReady(mFileToWorkOnPos - 1).ToLower) > -1 Then
                        ' The status is appended as an extra quoted column, so every output record
                        ' has one more column than the input.
                        str2.WriteLine(strLine & ",""Match""")
                    Else
                        str2.WriteLine(strLine & ",""Not Found""")
                    End If
                End If
            Loop
            stw.Stop() 'stop it and show what happened

        Catch ex As Exception
            RaiseEvent ProgressMessage("(ERROR) at line " & strPosition.ToString & ". " & ex.Message)
        Finally
            If str2 IsNot Nothing Then
                str2.Flush()
                str2.Close()
            End If

            If str1 IsNot Nothing Then
                str1.Close()
            End If

        End Try

        If iLineWarnings > 0 Then
            RaiseEvent ProgressMessage(iLineWarnings.ToString & " Warnings")
        End If
        RaiseEvent ProgressMessage("Elapsed Time: " & stw.ElapsedMilliseconds.ToString & " ms")
        ' This is raised after errors and aborted runs as well, so listeners always receive an end
        ' signal.
        RaiseEvent WorkComplete()

    End Sub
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

    Public Sub DoWork() Implements IToolboxTool.DoWork

        Dim iFiledColumnCount As Integer?
        Dim lstSort As List(Of SortItem)
        Dim iFileSizeWork As Long = 0
        Dim iLineWarnings As Integer = 0
        Dim iReadPos As Long = 0
        Dim strPosition As Integer = 0
        Dim strLine As String = String.Empty
        Dim stw As New Stopwatch
        Dim strStatusBuf() As String
        Dim str1 As System.IO.StreamReader = Nothing
        Dim str2 As System.IO.StreamWriter = Nothing
        Dim OutputFile As String

        OutputFile = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

        stw.Start() 'start the watch
        lstSort = New List(Of SortItem)
        lstSort.Capacity = 25000

        Try
            iFileSizeWork = New System.IO.FileInfo(mFileToWorkOn).Length

            str1 = System.IO.File.OpenText(mFileToWorkOn)
            str2 = System.IO.File.CreateText(OutputFile)
            strPosition = 0

            RaiseEvent ProgressMessage("Loading file.")
            Do While str1.Peek() <> -1
                If mCancelWork Then Exit Do
                strLine = str1.ReadLine
                iReadPos += (strLine.Length + 2)
                strLine = StringEx.StripControlChars(strLine, False)
                strPosition += 1
                If strPosition Mod 50 = 0 Then
                    RaiseEvent ProgressValue((CDbl(iReadPos) / CDbl(iFileSizeWork)) * 100)
                End If
                If strLine = String.Empty Then Continue Do
                strStatusBuf = StringEx.SplitQuoted(strLine, ",", """")

                If iFiledColumnCount IsNot Nothing Then
                    If strStatusBuf.GetLength(0) <> CInt(iFiledColumnCount) Then
                        RaiseEvent ProgressMessage("File is malformed at line " & strPosition.ToString & ", Run FilePad to fix.")
                        str2.Flush()
                        str2.Close()
                        str1.Close()
                        str2 = Nothing
                        str1 = Nothing
                        System.IO.File.Delete(OutputFile)

                        Exit Try 'Exit the Try because it needs to be closed and removed
                    End If
                Else ' First record  Storing amount of Columns in each
                    iFiledColumnCount = strStatusBuf.GetLength(0)
                End If

                If mFieldPos > strStatusBuf.GetLength(0) Then
                    iLineWarnings += 1
                Else
                    Call lstSort.Add(New SortItem(strStatusBuf(mFieldPos - 1), mDataType, strLine))
                End If

            Loop

            RaiseEvent ProgressMessage("Sorting.")
            ' List.Sort is not stable, so records with equal keys may not keep their input order.
            lstSort.Sort()

            Dim iSortedRecTotal As Integer = lstSort.Count
            ' While writing, progress is measured by records written, not bytes. For example, 100
            ' of 400 records gives 25.
            Dim iSortedRecPos As Integer = 0
            For Each sItem As SortItem In lstSort
                If mCancelWork Then Exit For
                iSortedRecPos += 1
                str2.WriteLine(sItem.Line)
                If iSortedRecPos Mod 50 = 0 Then
                    RaiseEvent ProgressValue((CDbl(iSortedRecPos) / CDbl(iSortedRecTotal)) * 100)
                End If
            Next
            stw.Stop() 'stop it and show what happened

        Catch ex As Exception
            RaiseEvent ProgressMessage("(ERROR) at line " & strPosition.ToString & ". " & ex.Message)
        Finally
            If str2 IsNot Nothing Then
                str2.Flush()
                str2.Close()
            End If

            If str1 IsNot Nothing Then
                str1.Close()
            End If

        End Try
        If iLineWarnings > 0 Then
            RaiseEvent ProgressMessage(iLineWarnings.ToString & " Warnings")
        End If
        RaiseEvent ProgressMessage("Elapsed Time: " & stw.ElapsedMilliseconds.ToString & " ms")
        RaiseEvent WorkComplete()

    End Sub

    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        mWSRootPath = CType(arg(0), String)
        mFileToWorkOn = CType(arg(1), String)
        mFieldPos = CType(arg(2), Integer)
        mDataType = CType(arg(3), Integer)
    End Sub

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

        ''' <summary>
        ''' skey is the selected column value, and sLine is the whole record, which is written out
        ''' unchanged.
        ''' </summary>
        Sub New(ByVal skey As String, ByVal iDataType As Integer, ByVal sLine As String)
            Dim strKey As String = String.Empty

            Dim strm As New System.IO.MemoryStream

            Try

                ' Any data type other than 0, 1 or 2 leaves the key empty, so all records compare
                ' equal.
                Select Case iDataType
                    Case 0 'String
                        strKey = skey
                    Case 1 'Numeric
                        Dim sWork As String = StringEx.ReturnNumeric(skey)
                        ' The key is zero-padded to 20 characters so that text order equals
                        ' numeric order, for example "42" becomes "00000000000000000042" and sorts
                        ' before "00000000000000000100". A key already 20 characters or longer is
                        ' left unpadded.
                        strKey = sWork.PadLeft(20, "0"c)
                    Case 2 'Date
                        Dim DateWork As Date 'Handles some diff dateformats
                        If Date.TryParse(skey, DateWork) Then
                            ' The yyyyMMdd form makes ordinal string order match date order.
                            ' TryParse uses the current culture, so an ambiguous value such as
                            ' 03/04/2020 is read according to the machine's settings.
                            strKey = DateWork.ToString("yyyyMMdd")
                        Else
                            ' A value that does not parse as a date gets this fixed key, so such
                            ' records sort ahead of every later parsed date.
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
            ' String keys compare with the current culture's rules, not ordinal order.
            Dim RetCt As Integer = Me.Key.CompareTo(o.Key)
            If RetCt = 0 Then
                RetCt = Me.Key.CompareTo(o.Key)
            End If
            Return RetCt
        End Function
    End Class

End Class
#End Region
