''' <summary>
''' Modal dialog for find-and-replace input whose OK and Cancel buttons only set DialogResult and
''' close, leaving the caller to act on the result.
''' </summary>
Public Class frmFindReplace

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmFindReplace_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' The help file path is resolved against the executable's startup folder, so the help file
        ' has to sit beside the program.
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm", _
                                           HelpNavigator.Topic, "html\hs145.htm")
    End Sub

End Class
