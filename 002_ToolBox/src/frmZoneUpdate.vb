''' <summary>
''' Dialog form that closes with an OK or Cancel DialogResult for its caller, limits the
''' phone-number position box to digit keys, and opens a help topic from a compiled help file in the
''' application's startup folder when the title-bar help button is clicked.
''' </summary>
Public Class frmZoneUpdate

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhoneNumberPostition.KeyPress
        Dim key As Char
        key = e.KeyChar
        ' Control characters such as Backspace also pass so the entry stays editable; setting
        ' Handled drops every other key.
        If (Char.IsDigit(key) Or Char.IsControl(key) = True) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub frmZoneUpdate_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm", HelpNavigator.Topic, "html\hs190.htm")

    End Sub
End Class
