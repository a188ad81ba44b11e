Imports ToolBox

''' <summary>
''' One test a tool job, each run as ctlWorkSpace runs it.
''' </summary>
Public Class ToolJobTests

    <Fact>
    Public Sub Split_TenRecordsIntoThree_GivesFourThreeThreeInOrder()
        Dim root As String = NewWorkSpace()
        ' The records run from 1,"r1" to 10,"r10", and the leading number is later used to put the
        ' result files in order.
        Dim records() As String = Enumerable.Range(1, 10).Select(Function(n) n.ToString & ",""r" & n.ToString & """").ToArray
        ' A blank line after the fourth record checks that blanks are neither counted nor written,
        ' so the split stays 4, 3, 3.
        Dim fn As String = AddFile(root, records.Take(4).Concat({""}).Concat(records.Skip(4)).ToArray)
        Dim messages As List(Of String) = Run(New SplitFile(), root, fn, 3)
        ' Result names end in random characters, so the parts are ordered by the number in their
        ' first record.
        Dim parts = Results(root, "Split").Select(Function(f) File.ReadAllLines(f)).OrderBy(Function(p) CInt(p(0).Split(","c)(0))).ToList
        Assert.Equal({4, 3, 3}, parts.Select(Function(p) p.Length))
        ' Joined back together, the parts give the records in their first order, with the blank
        ' line gone.
        Assert.Equal(records, parts.SelectMany(Function(p) p))
        Assert.Contains("10 Records Split Into 3 Files.", messages)
    End Sub

    <Fact>
    Public Sub AreaCodeUpdate_TakesTheAreaCodeOfAZipInTheTable()
        Dim root As String = NewWorkSpace()
        ' The phone is field 2 and the zip is field 3. Ann's 312 takes the table's 212 for 10001,
        ' Bob's zip 99999 isn't in the table, Cy's seven digits are kept, and Di's zip+4 is looked
        ' up as 80202.
        Dim fn As String = AddFile(root, """Ann"",""(312) 555-0101"",""10001""", """Bob"",""312-555-0102"",""99999""",
                                   """Cy"",""555-0103"",""10001""", """Di"",""3125550104"",""80202-1234""")
        Run(New AreaCodeUpdate(), root, fn, 2, 3)
        Assert.Equal({"""Ann"",""(312) 555-0101"",""10001"",""2125550101""", """Bob"",""312-555-0102"",""99999"",""3125550102""",
                      """Cy"",""555-0103"",""10001"",""5550103""", """Di"",""3125550104"",""80202-1234"",""3035550104"""},
                     Result(root, "AreaCode"))
    End Sub

    ''' <summary>
    ''' ctlWorkSpace passes both files, both ids, both positions and the id picked as purge file.
    ''' </summary>
    <Theory>
    <InlineData(2, "1,Ann,""Not Found""|2,Bob,""Not Found""|3,Cy,""Match""|4,Di,""Not Found""")>
    <InlineData(1, "x,3,""Match""|y,9,""Not Found""")>
    Public Sub Purge_MarksTheRecordsOfTheOtherFile(ByVal purgeId As Integer, ByVal expected As String)
        Dim root As String = NewWorkSpace()
        ' File 1 keys on field 1 and file 2 on field 2, so only Cy (3) and x,3 share a key.
        Dim fn1 As String = AddFile(root, "1,Ann", "2,Bob", "3,Cy", "4,Di")
        Dim fn2 As String = AddFile(root, "x,3", "y,9")
        ' With purge id 2, the records of file 1 come out marked Match or Not Found; with id 1,
        ' those of file 2 do. The purge file's own records never appear.
        Run(New FilePurge(), root, fn1, fn2, 1, 2, 1, 2, purgeId)
        Assert.Equal(expected.Split("|"c), Result(root, "Purge"))
    End Sub

    <Fact>
    Public Sub Mod10_MarksEachCardAndCountsThem()
        Dim root As String = NewWorkSpace()
        ' Spaces and dashes are ignored. Ann's Luhn sum is 30 and Di's is 10, so both pass; Bob's
        ' last digit 2 makes his sum 31; Cy's empty field has no digits, so it is invalid.
        Dim fn As String = AddFile(root, "Ann,4111 1111 1111 1111", "Bob,4111111111111112", "Cy,", "Di,5500-0000-0000-0004")
        Dim messages As List(Of String) = Run(New Mod10Check(), root, fn, 2)
        Assert.Equal({"Ann,4111 1111 1111 1111,""Valid CC""", "Bob,4111111111111112,""Invalid CC""", "Cy,,""Invalid CC""",
                      "Di,5500-0000-0000-0004,""Valid CC"""}, Result(root, "Mod10"))
        Assert.Contains("Mod10 Valid/Invalid Count: 2 / 2", messages)
    End Sub

    <Fact>
    Public Sub DupCheck_MarksEveryRecordWhoseKeyRepeats()
        Dim root As String = NewWorkSpace()
        ' The names hold a quoted comma, so field 2 is the number only when the split respects
        ' quotes. Both 555 records are marked, which gives 2 Duplicates, not 1.
        Dim fn As String = AddFile(root, """Smith, Ann"",555", """Jones, Bob"",777", """Lee, Cy"",555")
        Dim messages As List(Of String) = Run(New DupCheck(), root, fn, 2)
        Assert.Equal({"""Smith, Ann"",555,""Duplicate""", """Jones, Bob"",777,""Unique""", """Lee, Cy"",555,""Duplicate"""},
                     Result(root, "DupCheck"))
        Assert.Contains("2 Duplicates.", messages)
    End Sub

    <Fact>
    Public Sub FindReplace_ReplacesWhateverTheCase()
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, "Hello World,1", "Big WORLD,2")
        ' The search text is lower case, yet it matches both World and WORLD.
        Run(New FindReplace(), root, fn, "world", "There")
        Assert.Equal({"Hello There,1", "Big There,2"}, Result(root, "FindReplace"))
    End Sub

    <Fact>
    Public Sub Join_AppendsTheFilesInOrder()
        Dim root As String = NewWorkSpace()
        Dim files() As String = {AddFile(root, "a,1", "b,2"), AddFile(root, "c,3")}
        ' The files are passed as one array, and the result follows the array's order.
        Run(New FileJoin(), root, files)
        Assert.Equal({"a,1", "b,2", "c,3"}, Result(root, "FileJoin"))
    End Sub

    <Fact>
    Public Sub Layout_WritesEachKindOfColumn()
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, """ab-cd-ef"",""123456789"",""x""", """gh-ij"",""987654321"",""y""")
        ' Each key's value is its argument. Field 2 is copied quoted, custom writes Z, auto
        ' increment counts from 100 unquoted, left and right take 4 characters of field 2, and
        ' join builds field 1, a slash and field 3.
        Dim order() As KeyValue = {New KeyValue("field", "2"), New KeyValue("custom", "Z"), New KeyValue("auto increment", "100"),
                                   New KeyValue("left", "2,4"), New KeyValue("right", "2,4"), New KeyValue("parse l", "1,45"),
                                   New KeyValue("parse r", "1,45"), New KeyValue("join", "1+'/'+3")}
        Run(New FileLayout(), root, fn, 3, order)
        ' Traced on the first record: 123456789 gives 1234 and 6789, parse l gives ab and cd-ef,
        ' and parse r gives ab-cd and ef.
        Assert.Equal({"""123456789"",""Z"",100,""1234"",""6789"",""ab"",""cd-ef"",""ab-cd"",""ef"",""ab-cd-ef/x""",
                      """987654321"",""Z"",101,""9876"",""4321"",""gh"",""ij"",""gh"",""ij"",""gh-ij/y"""}, Result(root, "FileLayout"))
    End Sub

    <Fact>
    Public Sub Pad_QuotesAndPadsToTheWidestRecord()
        Dim root As String = NewWorkSpace()
        ' The blank line is dropped and "c,d" stays one field. The first record gains an empty
        ' third field, so every record reaches the widest count of three.
        Dim fn As String = AddFile(root, "a,b", "", """c,d"",e,f")
        Run(New FilePad(), root, fn)
        Assert.Equal({"""a"",""b"",""""", """c,d"",""e"",""f"""}, Result(root, "FilePad"))
    End Sub

    <Theory>
    <InlineData(True, "Pattern Match")>
    <InlineData(False, "10")>
    Public Sub NumberCleaner_WithAndWithoutThePatternFile(ByVal usePatternFile As Boolean, ByVal firstMatch As String)
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, "Ann,(312) 555-0101", "Bob,555-01")
        ' Without the pattern file, the first added column is the digit count, 10 for Ann. With
        ' the pattern file, Ann's reads Pattern Match, while Bob's 5 digits give 5 either way. The
        ' second added column is the digits alone.
        Run(New NumberCleaner(), root, fn, 2, usePatternFile, True, False, 10)
        Assert.Equal({"Ann,(312) 555-0101,""" & firstMatch & """,""3125550101""", "Bob,555-01,""5"",""55501"""},
                     Result(root, "NumberCleaner"))
    End Sub

    <Fact>
    Public Sub Sort_OrdersTheRecordsByTheirCharacterKey()
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, """Lee, Cy"",b", """Ann"",c", """Bob"",a")
        ' Key type 0 compares field 2 as text, so a, b, c gives Bob, Lee, Ann, and the comma in
        ' "Lee, Cy" stays inside field 1.
        Run(New FileSort(), root, fn, 2, 0)
        Assert.Equal({"""Bob"",a", """Lee, Cy"",b", """Ann"",c"}, Result(root, "Sort"))
    End Sub

    <Fact>
    Public Sub TimeZoneUpdate_LooksUpTheZoneOfTenDigitNumbers()
        Dim root As String = NewWorkSpace()
        ' Bob's leading 1 makes eleven digits, so his zone is Unknown, while the dots in Cy's
        ' number are ignored.
        Dim fn As String = AddFile(root, "Ann,(212) 555-0101", "Bob,1-808-555-0102", "Cy,907.555.0103")
        Run(New ZoneUpdate(), root, fn, 2)
        Assert.Equal({"Ann,(212) 555-0101,""Eastern""", "Bob,1-808-555-0102,""Unknown""", "Cy,907.555.0103,""Alaska"""},
                     Result(root, "TimeZone"))
    End Sub

    <Fact>
    Public Sub Unique_KeepsTheRecordsWhoseCutFieldIsListed()
        Dim root As String = NewWorkSpace()
        Dim fn As String = AddFile(root, "a,5551234567", "b,3125550000", "c,5559999999")
        ' Field 2 is cut to its first 3 characters, and a record is kept when that cut is in the
        ' list {"555"}. So b, whose cut is 312, is left out.
        Dim messages As List(Of String) = Run(New FileUnique(), root, fn, 2, 3, True, New String() {"555"})
        Assert.Equal({"a,5551234567", "c,5559999999"}, Result(root, "Unique"))
        Assert.Contains("2 Records Exported.", messages)
    End Sub

    ''' <summary>
    ''' The dialog as ctlWorkSpace creates it: Get Values, then ">>" and "<<" move every value.
    ''' </summary>
    <Fact>
    Public Sub UniqueDialog_AddAllAndRemoveAll_MoveEveryValue()
        Dim root As String = NewWorkSpace()
        ' Field 2 holds IL, CA, il, NY and CA. The repeated CA is listed once, but IL and il both
        ' stay, which gives four values.
        Using dlg As New frmUnique(AddFile(root, "1,IL", "2,CA", "3,il", "4,NY", "5,CA"))
            dlg.Show()
            dlg.txtValue.Text = "2"
            dlg.btnDo.PerformClick()
            Dim values() As Object = dlg.ListBox1.Items.Cast(Of Object).ToArray
            Assert.Equal(4, values.Length)
            ' Add all moves every value to ListBox2 in the same order, and Remove all brings them
            ' back in that order.
            dlg.btnAddAll.PerformClick()
            Assert.Equal(values, dlg.ListBox2.Items.Cast(Of Object))
            Assert.Empty(dlg.ListBox1.Items)
            dlg.btnRemoveAll.PerformClick()
            Assert.Equal(values, dlg.ListBox1.Items.Cast(Of Object))
            Assert.Empty(dlg.ListBox2.Items)
        End Using
    End Sub

    ''' <summary>
    ''' A last record with no LF is kept as it stands.
    ''' </summary>
    <Theory>
    <InlineData(vbLf, vbCrLf)>
    <InlineData("", "")>
    Public Sub UnixToWindows_EndsEachLineWithCrLf(ByVal lastEnd As String, ByVal expectedEnd As String)
        Dim root As String = NewWorkSpace()
        ' The FileCopy_ prefix keeps the input apart from the results, which are found by the
        ' Unix2Win name.
        Dim fn As String = root & "FileCopy_unix.txt"
        ' The last record ends either with LF or with nothing; when it ends with nothing, no CR LF
        ' is added after it.
        File.WriteAllText(fn, "a,1" & vbLf & "b,2" & lastEnd)
        Run(New UnixToWindows(), root, fn)
        Assert.Equal("a,1" & vbCrLf & "b,2" & expectedEnd, File.ReadAllText(Assert.Single(Results(root, "Unix2Win"))))
    End Sub

End Class
