''' <summary>
''' Dialog that collects two field positions; OK or Cancel sets DialogResult before closing, and
''' both position boxes accept only digits and control keys.
''' </summary>
Public Class frmAreaCodeUpdate

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Callers of ShowDialog read this result to accept the positions.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhoneNumberPostition.KeyPress, txtZipcodePosition.KeyPress
        ' Control keys pass so Backspace still works; any other non-digit key is dropped by
        ' marking it handled.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

End Class
