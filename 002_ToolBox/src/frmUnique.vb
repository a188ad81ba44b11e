Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Dialog that lists the distinct values of one field of the file given to New, with counts kept
''' case-insensitively.
''' </summary>
Public Class frmUnique
#Region "Class Data"
    Private mFileName As String
    ''' <summary>
    ''' Keys are lowercased field values, so "Abc" and "abc" share one count.
    ''' </summary>
    Private mCounts As New Dictionary(Of String, Integer)
#End Region

#Region "Class Events"
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        '***************************************************
        'Purpose: Handle the okay button click.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        '***************************************************
        'Purpose: Handle the cancel button click.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnDo_Click(sender As Object, e As EventArgs) Handles btnDo.Click
        '***************************************************
        'Purpose: Find values for list.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        Dim blnLeft As Boolean
        Dim line As String
        Dim intFldPos As Integer
        Dim strKey As String
        Dim width As Integer
        ' Disabled during the read; re-enabled after the Try, so an exception cannot leave it off.
        btnDo.Enabled = False
        Me.ListBox1.Items.Clear()
        Me.ListBox2.Items.Clear()
        ' Cleared here so Show Counts only reflects the latest run.
        Me.mCounts.Clear()

        Try

            ' An empty or zero field position leaves both lists and the counts empty.
            If Me.txtValue.Text.Length > 0 Then
                If CInt(Me.txtValue.Text) > 0 Then
                    intFldPos = CInt(Me.txtValue.Text)
                    ' An empty length box makes CInt throw, and the Catch below reports it.
                    width = CInt(txtLength.Text)
                    blnLeft = rbtLeft.Checked
                    'Read lines.
                    Using sr As StreamReader = File.OpenText(Me.mFileName)
                        While sr.Peek <> -1
                            line = sr.ReadLine()
                            ' Blank lines are skipped and never counted.
                            If line.Length > 0 Then
                                Dim arr() As String = StringEx.SplitQuoted(line, ",", """")
                                If arr IsNot Nothing Then
                                    ' Field position is 1-based. Exit Try stops the whole read, so
                                    ' values from earlier lines stay listed and counted.
                                    If intFldPos > arr.GetLength(0) Then
                                        MessageBox.Show("File is malformed. Run file pad to fix.",
                                                        "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit Try
                                    Else
                                        strKey = arr(intFldPos - 1)
                                    End If
                                    ' A width of 0 means the value is not cut.
                                    If width > 0 Then
                                        If blnLeft Then
                                            If strKey.Length > width Then
                                                strKey = strKey.Substring(0, width)
                                            End If
                                        Else
                                            If strKey.Length > width Then
                                                ' For example, "ABCDEF" with width 3 gives "DEF"
                                                ' here and "ABC" with Left.
                                                strKey = strKey.Substring(strKey.Length - width)
                                            End If
                                        End If
                                    End If
                                    'If not unique yet, add to list.
                                    If Not ListBox1.Items.Contains(strKey) Then
                                        ListBox1.Items.Add(strKey)
                                    End If
                                    'Build Dictionary to store counts.
                                    If Me.mCounts.ContainsKey(strKey.ToLower) Then
                                        Me.mCounts(strKey.ToLower) += 1
                                    Else
                                        Me.mCounts.Add(strKey.ToLower, 1)
                                    End If
                                End If
                            End If
                        End While
                    End Using
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "File Unqiue", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


        btnDo.Enabled = True
    End Sub

    Private Sub txtValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValue.KeyPress, txtLength.KeyPress
        '***************************************************
        'Purpose: Ensure numeric entry.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        Dim key As Char = e.KeyChar
        ' IsControl lets Backspace through.
        If Not (Char.IsDigit(key) Or Char.IsControl(key)) Then
            e.Handled = True
        End If
    End Sub

#End Region

    Public Sub New(ByVal fileName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mFileName = fileName
    End Sub

    Private Sub btnAddAll_Click(sender As Object, e As EventArgs) Handles btnAddAll.Click
        '***************************************************
        'Purpose: Add list box items to unique list.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        Dim x As Integer = 0
        ' Selects every item so the move logic in btnAdd is reused.
        For x = 0 To ListBox1.Items.Count - 1
            ListBox1.SetSelected(x, True)
        Next
        btnAdd.PerformClick()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        '***************************************************
        'Purpose: Add list box items to unique list.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        ' The selection is copied first, because each Remove changes it.
        For Each x As Object In ListBox1.SelectedItems.Cast(Of Object).ToArray
            ListBox2.Items.Add(x)
            ListBox1.Items.Remove(x)
        Next

    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        '***************************************************
        'Purpose: Remove from the unique list.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        For Each x As Object In ListBox2.SelectedItems.Cast(Of Object).ToArray
            ' ListBox1 is Sorted, so returned items go back to their sorted place. ListBox2 keeps
            ' the order in which items were moved.
            ListBox1.Items.Add(x)
            ListBox2.Items.Remove(x)
        Next
    End Sub

    Private Sub btnRemoveAll_Click(sender As Object, e As EventArgs) Handles btnRemoveAll.Click
        '***************************************************
        'Purpose: Clear the unique list.
        'Inputs:  sender, e.
        'Returns: Nothing.
        'Assume:  Nothing.
        '***************************************************
        Dim x As Integer = 0
        For x = 0 To ListBox2.Items.Count - 1
            ListBox2.SetSelected(x, True)
        Next
        btnRemove.PerformClick()
    End Sub

    Private Sub btnShowCounts_Click(sender As Object, e As EventArgs) Handles btnShowCounts.Click
        '**************************************************
        'Purpose: Show the cross totals.
        'Inputs:  sender, event arguments.
        'Returns: Nothing.
        'Assume:  Nothing.
        '**************************************************
        If Me.mCounts.Count = 0 Then
            MessageBox.Show("No Counts Available.", "File Unique",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim sb As New Text.StringBuilder
            Dim item As String
            ' The Else guarantees at least one key, so the upper bound is never -1.
            Dim arr(mCounts.Count - 1) As String
            'Copy keys to array and sort.
            mCounts.Keys.CopyTo(arr, 0)
            Array.Sort(arr)
            'Append info to stringbuilder.
            For Each item In arr
                ' For example, "abc" gets 37 dots, then " = 5". Keys of 40 or more characters are
                ' not padded.
                sb.AppendLine(item.PadRight(40, "."c) & " = " & mCounts(item).ToString)
            Next
            'Create frm and show it.
            Dim frm As New frmCounts
            frm.TextBox1.Text = sb.ToString
            frm.ShowDialog(Me)
        End If
    End Sub

    Private Sub frmUnique_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        '**************************************************
        'Purpose: Show Help.
        'Inputs:  sender, event arguments.
        'Returns: Nothing.
        'Assume:  Nothing.
        '**************************************************
        Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm",
                      HelpNavigator.Topic, "html\hs195.htm")
    End Sub

End Class
