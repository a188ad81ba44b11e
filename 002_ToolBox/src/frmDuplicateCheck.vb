''' <summary>
''' Dialog that closes with an OK or Cancel DialogResult for the caller to read. Keystrokes in
''' txtValue are limited to digits and control characters such as Backspace, so anything typed there
''' stays numeric. The title-bar Help button opens a fixed topic in the compiled help file stored in
''' the application's startup folder.
''' </summary>
Public Class frmDuplicateCheck

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        Dim KeyChar As Char = e.KeyChar
        If Not (Char.IsDigit(KeyChar) Or _
                Char.IsControl(KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub frmDuplicateCheck_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm", HelpNavigator.Topic, "html\hs140.htm")
    End Sub
End Class
