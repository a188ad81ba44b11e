''' <summary>
''' Options dialog that loads the work-space folder, external editor and update URL from My.Settings
''' into text boxes on Load, and lets the user pick the folder and the editor through browse
''' dialogs. OK writes all three back, saves them and closes with DialogResult.OK, while Cancel
''' closes with DialogResult.Cancel and writes nothing.
''' </summary>
Public Class frmOptions

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'Code to Save

        My.Settings.WSPath = StringEx.AddBackSlash(txtWSFolder.Text)
        My.Settings.ExtEditor = txtExternalPrg.Text
        My.Settings.UpdateURL = txtUpdateURL.Text
        ' Save persists the values; without it the changes would last only for this run.
        My.Settings.Save()

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults are only shown here and are not written to settings until OK is pressed, so
        ' Cancel leaves the stored values empty. The work spaces lie in WorkSpaces under this
        ' folder, as ctlWorkSpace joins it.
        If My.Settings.WSPath = String.Empty Then
            ' StartupPath has no trailing backslash, so one is added here.
            txtWSFolder.Text = Application.StartupPath & "\"
        Else
            txtWSFolder.Text = My.Settings.WSPath
        End If

        If My.Settings.ExtEditor = String.Empty Then
            txtExternalPrg.Text = "NotePad.exe"
        Else
            txtExternalPrg.Text = My.Settings.ExtEditor
        End If


        ' The update URL has no default, so an empty setting shows an empty box and OK saves it
        ' empty.
        txtUpdateURL.Text = My.Settings.UpdateURL


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim fb As New FolderBrowserDialog
        fb.ShowNewFolderButton = True
        fb.Description = "Work Space Folder"

        If fb.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' This is the same AddBackSlash call that OK makes.
            txtWSFolder.Text = StringEx.AddBackSlash(fb.SelectedPath)
        End If

    End Sub

    Private Sub btnExternalEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExternalEditor.Click
        Dim ofd As New System.Windows.Forms.OpenFileDialog()

        ofd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofd.Filter = "txt files (*.exe)|*.exe"
        ofd.FilterIndex = 1
        ' RestoreDirectory puts the current directory back after the dialog closes, so browsing
        ' does not change where relative paths resolve.
        ofd.RestoreDirectory = True

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtExternalPrg.Text = ofd.FileName
        End If

    End Sub
End Class
