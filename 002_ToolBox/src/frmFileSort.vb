''' <summary>
''' Modal dialog for entering file-sort options: a key filter lets only digits into txtValue, and
''' the constructor preselects the first ComboBox1 entry. OK and Cancel set DialogResult before
''' closing, so a caller using ShowDialog can tell which was pressed.
''' </summary>
Public Class frmFileSort

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        Dim keyPressed As Char = e.KeyChar
        ' Control characters are let through so Backspace and similar editing keys still work; any
        ' other non-digit is marked handled and never reaches the box.
        If (Char.IsDigit(keyPressed) Or Char.IsControl(keyPressed)) = False Then
            e.Handled = True
        End If
    End Sub

    Public Sub New()
        Me.InitializeComponent()
        ' This must follow InitializeComponent, which creates the combo box. Setting index 0 needs
        ' at least one item in its list.
        Me.ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub frmFileSort_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm", _
                                           HelpNavigator.Topic, "html\hs180.htm")
    End Sub
End Class
