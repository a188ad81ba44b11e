' Dialog for assembling a list of file paths: the add button appends paths picked in a
' multi-select open dialog, remove drops a selected entry, and OK or Cancel closes the form with a
' matching DialogResult for the caller to read.
Imports System.ComponentModel


Public Class frmFileJoin

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before closing is what tells the code that opened this form with
        ' ShowDialog that the list was accepted.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Displays an OpenFileDialog so the user can select a file.
        Dim MyDialog As New OpenFileDialog()
        ' Sets the current directory to the "My Document" system directory.
        MyDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        MyDialog.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        ' FilterIndex is one-based, so the text-file filter is preselected.
        MyDialog.FilterIndex = 1
        ' Restores the process's current directory after the dialog closes.
        MyDialog.RestoreDirectory = True
        MyDialog.Multiselect = True

        If MyDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Appends every selected path without checking for duplicates, so the same file can be
            ' listed twice.
            lstFiles.Items.AddRange(MyDialog.FileNames)
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Only the primary selected item is removed, and Remove deletes the first entry equal to
        ' it.
        If lstFiles.SelectedItems.Count > 0 Then
            lstFiles.Items.Remove(lstFiles.SelectedItem)
        End If
    End Sub

    Private Sub frmFileJoin_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Opens a fixed topic inside the help file expected beside the executable.
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & _
        "\" & "TM Toolbox.chm", HelpNavigator.Topic, "html\hs150.htm")
    End Sub
End Class
