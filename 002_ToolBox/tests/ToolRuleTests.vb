Imports ToolBox

''' <summary>
''' The rules the tool jobs share: the column count check, field positions and sort keys.
''' </summary>
Public Class ToolRuleTests

    ''' <summary>
    ''' Runs a tool on the field at pos, with the arguments ctlWorkSpace passes for it.
    ''' </summary>
    Private Function RunAt(ByVal toolName As String, ByVal root As String, ByVal fn As String, ByVal pos As Integer) As List(Of String)
        Select Case toolName
            Case "Sort" : Return Run(New FileSort(), root, fn, pos, 0)
            Case "Mod10" : Return Run(New Mod10Check(), root, fn, pos)
            Case "NumberCleaner" : Return Run(New NumberCleaner(), root, fn, pos, False, True, False, 10)
            Case "TimeZone" : Return Run(New ZoneUpdate(), root, fn, pos)
            Case "AreaCode" : Return Run(New AreaCodeUpdate(), root, fn, pos, pos)
            Case "Unique" : Return Run(New FileUnique(), root, fn, pos, 0, True, New String() {"a"})
            Case "DupCheck" : Return Run(New DupCheck(), root, fn, pos)
            Case "FileLayout" : Return Run(New FileLayout(), root, fn, 3, New KeyValue() {New KeyValue("field", pos.ToString)})
            Case "Purge" : Return Run(New FilePurge(), root, fn, AddFile(root, "a"), 1, 2, pos, 1, 2)
        End Select
        Throw New ArgumentException(toolName)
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

    <Fact>
    Public Sub PurgeFile_MalformedLine_StopsTheRun()
        Dim root As String = NewWorkSpace()
        Dim purgeFile As String = AddFile(root, "a,b", "c")
        Dim messages As List(Of String) = Run(New FilePurge(), root, AddFile(root, "a,b"), purgeFile, 1, 2, 1, 1, 2)
        Assert.Contains("Purge file is malformed at line 2, Run FilePad to fix.", messages)
        Assert.Empty(ResultFiles(root))
    End Sub

End Class
