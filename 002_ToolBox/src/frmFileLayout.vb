''' <summary>
''' Lets the user build an export layout for a delimited text file. The constructor scans the file
''' to find its widest row, then lists one "(FIELD nnn)" entry per column in ListBox1, followed by
''' fixed options for generated columns. The add and remove buttons move entries between ListBox1
''' and ListBox2, and ListBox2's order becomes the output order. On OK, each ListBox2 entry becomes
''' a KeyValue whose key names the column type and whose value holds its argument, prompting the
''' user where one is needed. The result is exposed through ExportOrder, and FieldCount gives the
''' column count found.
''' </summary>
Public Class frmFileLayout
    Private mFieldCount As Integer
    Public ReadOnly Property FieldCount() As Integer
        Get
            Return mFieldCount
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until OK is clicked, and Cancel leaves it untouched, so it is only filled
    ''' after a DialogResult of OK.
    ''' </summary>
    Private mExportOrder() As KeyValue
    Public ReadOnly Property ExportOrder() As KeyValue()
        Get
            Return mExportOrder
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim arrExpColumns As New List(Of KeyValue)
        Dim sValue As String
        ' Items are read in ListBox2's display order, so the array keeps the order the user
        ' arranged, and any prompts appear one after another in that same order.
        For Each s As String In ListBox2.Items
            If s.ToLower = "Short Date".ToLower Then
                sValue = String.Empty
                arrExpColumns.Add(New KeyValue("short date", sValue))
            End If
            If s.ToLower = "Long Date".ToLower Then
                sValue = String.Empty
                arrExpColumns.Add(New KeyValue("long date", sValue))
            End If
            If s.ToLower = "Serial Date".ToLower Then
                sValue = String.Empty
                arrExpColumns.Add(New KeyValue("serial date", sValue))
            End If
            If s.ToLower = "Time AMPM".ToLower Then
                sValue = String.Empty
                arrExpColumns.Add(New KeyValue("time ampm", sValue))
            End If
            If s.ToLower = "Time 24h".ToLower Then
                sValue = String.Empty
                arrExpColumns.Add(New KeyValue("time 24h", sValue))
            End If
            If s.ToLower = "Auto Increment".ToLower Then
                ' The default start is 1. The reply goes through StringEx.ReturnNumeric and CInt
                ' and then back to a string, so the value is stored as integer text.
                sValue = CStr(CInt(StringEx.ReturnNumeric(InputBox("Start auto increment at:", "File Layout", "1"))))
                arrExpColumns.Add(New KeyValue("auto increment", sValue))
            End If
            ' Field entries look like "(FIELD 012)", so Substring(5) passes "D 012)" to
            ' StringEx.ReturnNumeric; if that yields "012", CInt and CStr store "12", dropping the
            ' padding.
            If s.Substring(0, 4).ToLower = "(fie" Then
                sValue = CStr(CInt(StringEx.ReturnNumeric(s.Substring(5).ToString)))
                arrExpColumns.Add(New KeyValue("field", sValue))
            End If
            ' All nine Custom entries share the key "custom", so only the typed text tells them
            ' apart.
            If s.Substring(0, 4).ToLower = "cust" Then
                sValue = InputBox("Enter Data", "Custom Field 1", "")
                arrExpColumns.Add(New KeyValue("custom", sValue))
            End If
            ' Join, left, right and both parse entries store the reply exactly as typed, in the
            ' format the prompt describes, such as "1+3" or "2,5".
            If s.Substring(0, 4).ToLower = "join" Then
                sValue = InputBox("Enter Field Number's seperated by '+' sign", "Join Fields", "")
                arrExpColumns.Add(New KeyValue("join", sValue))
            End If
            If s.Substring(0, 4).ToLower = "left" Then
                sValue = InputBox("Enter a field number then a comma then the number of characters from the left.", "Left Truncate", "")
                arrExpColumns.Add(New KeyValue("left", sValue))
            End If
            If s.Substring(0, 4).ToLower = "righ" Then
                sValue = InputBox("Enter a field number then a comma then the number of characters from the right.", "Right Truncate", "")
                arrExpColumns.Add(New KeyValue("right", sValue))
            End If
            If s.Substring(0, 7).ToLower = "parse l" Then
                sValue = InputBox("Enter a field number then a comma then the ascii number to parse on.", "Parse Left", "")
                arrExpColumns.Add(New KeyValue("parse l", sValue))
            End If
            If s.Substring(0, 7).ToLower = "parse r" Then
                sValue = InputBox("Enter a field number then a comma then the ascii number to parse on.", "Parse Right", "")
                arrExpColumns.Add(New KeyValue("parse r", sValue))
            End If
        Next
        mExportOrder = arrExpColumns.ToArray
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New(ByVal fileName As String)
        InitializeComponent()
        Dim intFieldCnt As Integer?
        Dim fields() As String
        ' The whole file is read before any list entry is added, so FieldCount reflects every
        ' line.
        Dim sr As IO.StreamReader = IO.File.OpenText(fileName)
        Do While sr.Peek <> -1
            Dim s As String = sr.ReadLine
            s = StringEx.StripControlChars(s, False)
            ' Lines that are empty once control characters are stripped are skipped and do not
            ' affect the count.
            If s = String.Empty Then
            Else
                fields = StringEx.SplitQuoted(s, ",", """")
                ' The count is the largest field count of any line: rows of 3, 5 and 4 fields give
                ' 5, so every column is listed even when shorter rows exist.
                If intFieldCnt Is Nothing Then
                    intFieldCnt = fields.GetLength(0)
                ElseIf fields.GetLength(0) > intFieldCnt.Value Then
                    intFieldCnt = fields.GetLength(0)
                End If
            End If
        Loop
        sr.Close()
        ' If the file has no non-blank line, intFieldCnt is still Nothing, and no field is listed.
        For i As Integer = 1 To intFieldCnt.GetValueOrDefault
            ' The "00#" format pads to three digits, so field 7 becomes "(FIELD 007)" and field
            ' 123 stays "(FIELD 123)".
            ListBox1.Items.Add(("(FIELD " & i.ToString("00#") & ")"))
        Next
        ListBox1.Items.Add("Short Date")
        ListBox1.Items.Add("Long Date")
        ListBox1.Items.Add("Serial Date")
        ListBox1.Items.Add("Time AMPM")
        ListBox1.Items.Add("Time 24h")
        ListBox1.Items.Add("Auto Increment")
        ListBox1.Items.Add("Join Field")
        ListBox1.Items.Add("Left Truncate")
        ListBox1.Items.Add("Right Truncate")
        ListBox1.Items.Add("Parse Left")
        ListBox1.Items.Add("Parse Right")
        ListBox1.Items.Add("Custom 1")
        ListBox1.Items.Add("Custom 2")
        ListBox1.Items.Add("Custom 3")
        ListBox1.Items.Add("Custom 4")
        ListBox1.Items.Add("Custom 5")
        ListBox1.Items.Add("Custom 6")
        ListBox1.Items.Add("Custom 7")
        ListBox1.Items.Add("Custom 8")
        ListBox1.Items.Add("Custom 9")
        mFieldCount = intFieldCnt.GetValueOrDefault
    End Sub

    Private Sub btnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        Dim i As Integer = 0
        For i = 0 To ListBox1.Items.Count - 1
            ListBox1.SetSelected(i, True)
        Next
        ' Selecting everything and then reusing btnAdd keeps the move logic in one place.
        btnAdd.PerformClick()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim i As Integer
        ' i stays 0, so each pass moves the first selected item. Removing it from ListBox1 also
        ' drops it from the selection, which shrinks SelectedIndices until the loop ends. Moved
        ' items are appended to ListBox2 in their ListBox1 order.
        While ListBox1.SelectedIndices.Count > 0
            ListBox2.Items.Add(ListBox1.SelectedItems(i))
            ListBox1.Items.Remove(ListBox1.SelectedItems(i))
        End While
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim i As Integer
        ' Works like btnAdd_Click in reverse, and returned entries go to the end of ListBox1
        ' rather than back to their old position.
        While ListBox2.SelectedIndices.Count > 0
            ListBox1.Items.Add(ListBox2.SelectedItems(i))
            ListBox2.Items.Remove(ListBox2.SelectedItems(i))
        End While
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        Dim i As Integer = 0
        For i = 0 To ListBox2.Items.Count - 1
            ListBox2.SetSelected(i, True)
        Next
        btnRemove.PerformClick()
    End Sub

    Private Sub frmFileLayout_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Opens the help file from the application's startup folder at a fixed topic.
        Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm", HelpNavigator.Topic, "html\hs155.htm")
    End Sub

End Class
