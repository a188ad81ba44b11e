' A modal dialog that filters its text box to typed digits and reports OK or Cancel through
' DialogResult when it closes. Its help button opens a topic in the help file found in the
' application's startup folder.
Imports System.Windows.Forms

Public Class frmNumberCleaner

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The result is set before Close so the caller of ShowDialog can tell OK from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        Dim keyChar As Char = e.KeyChar
        If Char.IsDigit(keyChar) Or Char.IsControl(keyChar) Then
            ' Do Nothing, valid character was pressed.
        Else
            ' Get Rid of the invalid character.
            e.Handled = True
        End If
    End Sub

    Private Sub frmNumberCleaner_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm", HelpNavigator.Topic, "html\hs170.htm")
    End Sub

End Class
