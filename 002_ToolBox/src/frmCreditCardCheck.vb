''' <summary>
''' Checks one card number with the mod 10 (Luhn) check.
''' </summary>
Public Class frmCreditCardCheck

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        If New Luhn().IsValid(txtCardNumber.Text) Then
            lblResult.Text = "Valid card number."
        Else
            lblResult.Text = "Invalid card number."
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
