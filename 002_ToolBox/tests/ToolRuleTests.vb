Imports ToolBox

''' <summary>
''' The rules the tool jobs share: the column count check, field positions and sort keys.
''' </summary>
Public Class ToolRuleTests

    ''' <summary>
    ''' Runs a tool on the field at pos, with the arguments ctlWorkSpace passes for it; before tells
    ''' what to attach to the tool first.
    ''' </summary>
    Private Function RunAt(ByVal toolName As String, ByVal root As String, ByVal fn As String, ByVal pos As Integer,
                           Optional ByVal before As Action(Of IToolboxTool) = Nothing) As List(Of String)
        Dim tool As IToolboxTool
        Dim args() As Object
        Select Case toolName
            Case "Sort" : tool = New FileSort() : args = {root, fn, pos, 0}
            Case "Mod10" : tool = New Mod10Check() : args = {root, fn, pos}
            Case "NumberCleaner" : tool = New NumberCleaner() : args = {root, fn, pos, False, True, False, 10}
            Case "TimeZone" : tool = New ZoneUpdate() : args = {root, fn, pos}
            Case "AreaCode" : tool = New AreaCodeUpdate() : args = {root, fn, pos, pos}
            Case "Unique" : tool = New FileUnique() : args = {root, fn, pos, 0, True, New String() {"a"}}
            Case "DupCheck" : tool = New DupCheck() : args = {root, fn, pos}
            Case "FileLayout" : tool = New FileLayout() : args = {root, fn, 3, New KeyValue() {New KeyValue("field", pos.ToString)}}
            Case "Purge" : tool = New FilePurge() : args = {root, fn, AddFile(root, "a"), 1, 2, pos, 1, 2}
            Case "FilePad" : tool = New FilePad() : args = {root, fn}
            Case "FileJoin" : tool = New FileJoin() : args = {root, New String() {fn, fn}}
            Case "FindReplace" : tool = New FindReplace() : args = {root, fn, "a", "z"}
            Case "Split" : tool = New SplitFile() : args = {root, fn, 2}
            Case "Unix2Win" : tool = New UnixToWindows() : args = {root, fn}
            Case Else : Throw New ArgumentException(toolName)
        End Select
        If before IsNot Nothing Then before(tool)
        Return Run(tool, args)
    End Function

    Private Function ResultFiles(ByVal root As String) As IEnumerable(Of String)
        Return Directory.GetFiles(root).Where(Function(f) Not f.Contains("FileCopy_"))
    End Function

    ''' <summary>
    ''' A record whose column count differs from the first stops the run; blank lines count in the
    ''' line number, and the partial result is deleted.
    ''' </summary>
    <Theory>
    <InlineData("Sort")> <InlineData("Mod10")> <InlineData("NumberCleaner")> <InlineData("TimeZone")> <InlineData("AreaCode")>
    <InlineData("Unique")> <InlineData("DupCheck")> <InlineData("FileLayout")> <InlineData("Purge")>
    Public Sub MalformedLine_StopsTheRunAtThatLine(ByVal toolName As String)
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, "a,b,c", "", "d,e")
        Assert.Contains("File is malformed at line 3, Run FilePad to fix.", RunAt(toolName, root, fn, 1))
        Assert.Empty(ResultFiles(root))
    End Sub

    ''' <summary>
    ''' A field position past the last column leaves the record out and counts a warning.
    ''' </summary>
    <Theory>
    <InlineData("Sort")> <InlineData("Mod10")> <InlineData("NumberCleaner")> <InlineData("TimeZone")> <InlineData("AreaCode")>
    <InlineData("Unique")> <InlineData("Purge")>
    Public Sub FieldPastTheLastColumn_IsAWarning(ByVal toolName As String)
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, "a,b", "c,d")
        Assert.Contains("2 Warnings", RunAt(toolName, root, fn, 3))
        Assert.Empty(File.ReadAllLines(Assert.Single(ResultFiles(root))))
    End Sub

    ''' <summary>
    ''' Numeric keys sort by value, whatever their formatting; date keys by date, and a value that
    ''' isn't a date sorts first.
    ''' </summary>
    <Theory>
    <InlineData(1, "x,$100|y,9|z,1 0", "y,9|z,1 0|x,$100")>
    <InlineData(2, "a,2021-03-01|b,not a date|c,2020-12-31", "b,not a date|c,2020-12-31|a,2021-03-01")>
    Public Sub Sort_NumericAndDateKeys(ByVal dataType As Integer, ByVal records As String, ByVal expected As String)
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, records.Split("|"c))
        Run(New FileSort(), root, fn, 2, dataType)
        Assert.Equal(expected.Split("|"c), Result(root, "Sort"))
    End Sub

    ''' <summary>
    ''' Byte estimates of files with LF line ends go past 100 percent; the bar then shows full.
    ''' </summary>
    <Fact>
    Public Sub ProgressPastTheMaximum_ShowsAFullBar()
        Using ws As New ctlWorkSpace(99)
            ws.CreateControl()
            GetType(ctlWorkSpace).GetMethod("onProgress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ws, {110.0F})
            Assert.Equal(100, ws.pgBar1.Value)
        End Using
    End Sub

    ''' <summary>
    ''' CancelWork stops the run where it stands: cancelled at its first message, a tool writes no
    ''' record.
    ''' </summary>
    <Theory>
    <InlineData("Mod10")> <InlineData("NumberCleaner")> <InlineData("TimeZone")> <InlineData("AreaCode")> <InlineData("Unique")>
    <InlineData("DupCheck")> <InlineData("FileLayout")> <InlineData("FilePad")> <InlineData("FileJoin")> <InlineData("FindReplace")>
    <InlineData("Split")>
    Public Sub Cancel_StopsTheRun(ByVal toolName As String)
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, "a,b", "a,c", "a,d")
        RunAt(toolName, root, fn, 1, Sub(tool) AddHandler tool.ProgressMessage, Sub(m) tool.CancelWork())
        Assert.All(ResultFiles(root), Sub(f) Assert.Empty(File.ReadAllLines(f)))
    End Sub

    ''' <summary>
    ''' A run that fails still signals its end, so the work space lists what it left.
    ''' </summary>
    <Theory>
    <InlineData("FindReplace")> <InlineData("DupCheck")> <InlineData("FileLayout")> <InlineData("FilePad")>
    <InlineData("FileJoin")> <InlineData("Unix2Win")>
    Public Sub MissingFile_StillEndsTheRun(ByVal toolName As String)
        Dim root As String = NewWorkSpace()
        Dim completed As Boolean = False
        Dim messages As List(Of String) = RunAt(toolName, root, root & "missing.txt", 1, Sub(tool) AddHandler tool.WorkComplete, Sub() completed = True)
        Assert.Contains(messages, Function(m) m.StartsWith("(ERROR)"))
        Assert.True(completed)
    End Sub

    ''' <summary>
    ''' A tool run again on a narrower file counts that file's own columns.
    ''' </summary>
    <Fact>
    Public Sub SameToolOnANarrowerFile_CountsItsOwnColumns()
        Dim layout As New FileLayout()
        Dim pad As New FilePad()
        Dim root As String = NewWorkSpace()
        Run(layout, root, AddFile(root, "a,b,c"), 3, New KeyValue() {New KeyValue("field", "1")})
        Run(pad, root, AddFile(root, "a,b,c"))
        root = NewWorkSpace()
        Dim fn As String = AddFile(root, "x,y")
        Run(layout, root, fn, 2, New KeyValue() {New KeyValue("field", "1")})
        Run(pad, root, fn)
        Assert.Equal({"""x"""}, Result(root, "FileLayout"))
        Assert.Equal({"""x"",""y"""}, Result(root, "FilePad"))
    End Sub

    ''' <summary>
    ''' The layout dialog on a file of blank lines offers no field, only the other columns.
    ''' </summary>
    <Fact>
    Public Sub LayoutDialog_FileOfBlankLines_ListsNoField()
        Using dlg As New frmFileLayout(AddFile(NewWorkSpace(), "", ""))
            Assert.Equal(0, dlg.FieldCount)
            Assert.Equal("Short Date", dlg.ListBox1.Items(0))
        End Using
    End Sub

    ''' <summary>
    ''' A file whose name has no underscore is listed with its whole name as the tool.
    ''' </summary>
    <Fact>
    Public Sub WorkSpaceFileWithoutUnderscore_IsListed()
        Dim root As String = NewWorkSpace()
        File.WriteAllText(root & "notes.txt", "a")
        Using ws As New ctlWorkSpace(CInt(root.TrimEnd("\"c).Split("\"c).Last))
            Assert.Equal("notes.txt", ws.lv1.Items(0).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub PurgeFile_MalformedLine_StopsTheRun()
        Dim root As String = NewWorkSpace()
        Dim purgeFile As String = AddFile(root, "a,b", "c")
        Dim messages As List(Of String) = Run(New FilePurge(), root, AddFile(root, "a,b"), purgeFile, 1, 2, 1, 1, 2)
        Assert.Contains("Purge file is malformed at line 2, Run FilePad to fix.", messages)
        Assert.Empty(ResultFiles(root))
    End Sub

End Class
