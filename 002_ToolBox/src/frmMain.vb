''' <summary>
''' Hosts three workspace controls in a flow panel and sends every file and tool command to the
''' selected one, held as a 1-based number in mSelectedWS and looked up at panel index mSelectedWS -
''' 1. Workspaces report a new selection through WorkSpaceChanged and send log text through
''' MessageReceived, which moves onto the UI thread before WriteLogEntry appends to mLog. The vsLog
''' scrollbar then chooses which slice of mLog the log label shows. The constructor writes the data
''' and help files beside the executable and builds the workspaces. OnLoad then looks for a license
''' and falls back to a timed evaluation, and the other handlers copy, delete, view or process files
''' in the selected workspace or start helper programs.
''' </summary>
Public Class frmMain

#Region "Members"

    ''' <summary>
    ''' Shared fields are initialized in the order they are declared, so this must stay above
    ''' _licenseFile, which is built from it.
    ''' </summary>
    Private Shared _dataDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    ''' <summary>
    ''' The license file sits under the all-users application data folder. OnLoad reads it, and both
    ''' OnLoad and mnuRegister pass it to the install form.
    ''' </summary>
    Private Shared _licenseFile As String = _dataDir & "\LicensedApp\LicensedApp.lic"

    ''' <summary>
    ''' Holds the 1-based number of the selected workspace. It stays 0 until WorkSpaceChanged sets
    ''' it, and every menu handler subtracts 1 from it to index FlowLayoutPanel1.Controls.
    ''' </summary>
    Private mSelectedWS As Integer = 0
    ''' <summary>
    ''' Every log line, oldest first. WriteLogEntry appends to it, and vsLog_ValueChanged reads a
    ''' window of it by index.
    ''' </summary>
    Private mLog As New List(Of String)

    'Used to add event to write to log window from background thread
    Private Delegate Sub StringDelegate(ByVal msg As String)

    ''' <summary>
    ''' This XML block is passed unchanged to EncryptedLicenseProvider.GetLicense with the license
    ''' file path. Its text has to stay exactly as it is.
    ''' </summary>
    Private Const LICENSE_PARAMETERS As String = _
    "<LicenseParameters>" & _
    "<RSAKeyValue>" & _
    "<Modulus>sB5Gk2Zhn9x+f+7HByvt4hPDVG2EHt1aV9Edhhmv80ZoUmz/gMfSU+aPbzofFTmiiFtNaSDOaYrw4NH5F6iHTJiRcdK/OP5ARb9PjDReWbaxmq7/u54yD" & _
    "dgfWU9BGSXIl0zvVAgy5ByDUsG64qz1/wJSmSdO5pZO5Vaq8XpmiBs=</Modulus>" & _
    "<Exponent>AQAB</Exponent>" & _
    "</RSAKeyValue>" & _
    "<DesignSignature>oXIEdo6GS1N7Wi7z5AJOI6tzmIckGsKLlA7qbLMi5xJsuZmH5zzChFwLIOUR4e66NV+8N/gNOyfIBABL3dDkv75y1DIh7GJeWE47zPnXjvyxN0SEBD" & _
    "r1OGaFZU7s5rDEIfmUGwSMt4Cg15uA+eTjtDtr78BuZYMSkw3dZ7KQ4KY=</DesignSignature>" & _
    "<RuntimeSignature>kqHtfGKD1o9gL0hK7JNM4IY21c2drmN2JysOYh+i21z/ddymUylitA0ExLIl4gYoMkBuuoanNcRzzNnds61faJZ2kF5I1BP/NowzeF+tjFa" & _
    "wEB72ay7aFN4mTUFOhD6gwnBebyJ3CR1OjMJ03LJtgaZGP14Uv62roDzzmkn3N4g=</RuntimeSignature>" & _
    "<KeyStrength>7</KeyStrength>" & _
    "</LicenseParameters>"

#End Region

#Region "Form Life"
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If My.Settings.ShouldUpgrade Then
            ' Upgrade brings in the stored values from the settings of the previous application
            ' version. Clearing the flag afterwards means this runs only on the first start after
            ' an upgrade.
            My.Settings.Upgrade()
            ' This change is not saved here, so it is persisted only by a later My.Settings.Save
            ' call.
            My.Settings.ShouldUpgrade = False
        End If


        'Create our workspaces
        Dim ws As ctlWorkSpace
        ' The workspaces are numbered 1 to 3 and added in that order, so workspace n always sits
        ' at panel index n - 1, which is the mapping that WorkSpaceChanged and the menu handlers
        ' rely on.
        For idx As Integer = 1 To 3
            ws = New ctlWorkSpace(idx)
            ws.BackColor = Color.WhiteSmoke
            ' Both handlers are attached before SelectWS is called, so any SelectedWorkSpace event
            ' that the first workspace raises already reaches WorkSpaceChanged.
            AddHandler ws.SelectedWorkSpace, AddressOf WorkSpaceChanged
            AddHandler ws.Message, AddressOf MessageReceived
            FlowLayoutPanel1.Controls.Add(ws)

            ' The first workspace is selected at start-up so that the menu handlers have a valid
            ' workspace to index from the start.
            If idx = 1 Then
                ws.SelectWS()
            End If
        Next

        'Let's set up the rest of the other items
        If Not System.IO.File.Exists(Application.StartupPath & "\pattern.txt") Then
            ' Each data file is written from its embedded resource only when it is missing, so
            ' edits made through the Options menu survive later starts.
            Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath & "\pattern.txt")
            sw.Write(My.Resources.pattern)
            sw.Flush()
            sw.Close()
        End If

        If Not System.IO.File.Exists(Application.StartupPath & "\zipcode.txt") Then
            Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath & "\zipcode.txt")
            sw.Write(My.Resources.zipcode)
            sw.Flush()
            sw.Close()
        End If

        If Not System.IO.File.Exists(Application.StartupPath & "\zones.txt") Then
            Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath & "\zones.txt")
            sw.Write(My.Resources.zones)
            sw.Flush()
            sw.Close()
        End If

        'Let's remove the old help file
        If System.IO.File.Exists(Application.StartupPath & "\TM Toolbox.chm") Then
            ' The help file is removed and then rewritten from the embedded resource on every
            ' start, so the copy on disk always matches the one built into this executable.
            System.IO.File.Delete(Application.StartupPath & "\TM Toolbox.chm")
        End If

        My.Computer.FileSystem.WriteAllBytes(Application.StartupPath & "\TM Toolbox.chm", My.Resources.TM_Toolbox, False)

        Me.Text = "TM ToolBox v" & My.Application.Info.Version.ToString(3)
        mnuGetUpdates.Text = "Get Updates (Last Update: " & My.Settings.LastUpdate.ToString("MM/dd/yyyy") & ")"

        ' These entries are added straight to mLog, since the constructor already runs on the UI
        ' thread.
        WriteLogEntry(New LogItem(0, "Application Started.").ToString())
        WriteLogEntry(New LogItem(0, "Workspaces Loaded.").ToString())
    End Sub


#End Region

    ''' <summary>
    ''' checks if your license is valid.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The base OnLoad runs first so the form finishes loading before any license dialog or
        ' message box appears.
        MyBase.OnLoad(e)

        Dim license As EncryptedLicense

        ' Try to read the license file.  If it is not found or invalid, startup as an evaluation.
        Dim licenseProvider As New EncryptedLicenseProvider()
        ' GetLicense returns Nothing when the file is missing or fails validation, and that
        ' Nothing value is what sends the code to the install form below.
        license = licenseProvider.GetLicense(LICENSE_PARAMETERS, _licenseFile)

        If (license Is Nothing) Then
            Dim installForm As LicenseInstallForm = New LicenseInstallForm()
            ' The install form returns the license it installed, or Nothing if the user cancels. A
            ' Nothing result drops into the evaluation branch.
            license = installForm.ShowDialog("TM Toolbox", "www.brightline-software.example", _licenseFile)
        End If

        ' Check for a valid, non-expired license.
        If (license Is Nothing) Then
            ' No valid license was found, run as an evaluation.
            Dim evaluationMonitor As New EvaluationMonitor("TMToolBox") ' Anything unique to this application will work
            ' The message below carries its own "30" in its text, separate from this constant.
            Const evaluationPeriod As Integer = 30

            ' The evaluation ends once more than 30 days have been used. Day 30 still passes, and
            ' day 31 exits.
            If ((evaluationMonitor.DaysInUse > evaluationPeriod) Or _
                (evaluationMonitor.Invalid)) Then
                ' Application.Exit is called only after the user dismisses this box, so the form
                ' closes once the message has been read.
                MessageBox.Show("Your evaluation has expired")
                'run our job but will not let the user do anything more
                Application.Exit()
            Else
                ' Days of evaluation left
                MessageBox.Show(String.Format("You are on day {0} of your 30 day evaluation", evaluationMonitor.DaysInUse))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps a start counter in a 22-character file. Characters 10 and 11 hold either "--", which
    ''' marks a registered copy, or a two-digit count; a count above 15 means the trial has expired.
    ''' Each allowed start writes the file again with the count plus one, padded by 10 random
    ''' characters on each side.
    ''' </summary>
    Private Sub HandleLicense()
        Dim Reg As Boolean = False 'assume its not registered
        Dim ctr As Integer
        Dim cVal As String = String.Empty
        Dim TrialLicFile As String = String.Empty
        Dim LicFile As String = String.Empty
        Dim tmp() As String
        Dim dataDirFromFile As String = ""
        Dim dataDir As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
        Dim idx As Integer
        Dim tmpMsg As String

        ' Drops the last path segment of the all-users data folder and keeps a trailing backslash.
        ' For example, a\b\c becomes a\b\.
        tmp = dataDir.Split("\"c)
        For idx = 0 To tmp.GetLength(0) - 2
            dataDirFromFile = dataDirFromFile & tmp(idx) & "\"
        Next

        'See if data dir exists
        If Not System.IO.Directory.Exists(dataDirFromFile) Then
            System.IO.Directory.CreateDirectory(dataDirFromFile)
        End If

        TrialLicFile = dataDirFromFile & "TMToolBox.lic"
        If System.IO.File.Exists(TrialLicFile) Then
            LicFile = System.IO.File.ReadAllText(TrialLicFile)
            ' Any length other than 22 cannot hold the counter at offset 10, so it is treated as
            ' invalid.
            If LicFile.Length = 22 Then
                cVal = LicFile.Substring(10, 2)
                If cVal = "--" Then
                    Reg = True
                Else
                    'check cval
                    If Integer.TryParse(cVal, ctr) Then
                        ' For a count of 5, the user is told 10 more starts remain and the file is
                        ' rewritten with "06". A count of 16 is refused.
                        If ctr > 15 Then
                            MessageBox.Show("License has expired.", "TM ToolBox", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            Reg = True
                        End If
                    Else
                        MessageBox.Show("Invalid License.", "TM ToolBox", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                MessageBox.Show("Invalid License.", "TM ToolBox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            'new file
            ctr += 1
            ' A new file starts with ctr = 1 and stores "02". The message below then reports 14
            ' more starts, and the rewrite stores "02" again.
            System.IO.File.WriteAllText(TrialLicFile, StringEx.RandomString(10) & (ctr + 1).ToString("0#") & StringEx.RandomString(10))
            Reg = True
        End If

        If Reg Then
            ' A registered file ("--") is never rewritten, so its marker stays in place.
            If cVal <> "--" Then
                tmpMsg = "TM ToolBox is in Trialware mode. You can start this application {0} more times."
                ' The remaining count is 15 minus the value that was read, before the file is
                ' rewritten with that value plus one.
                tmpMsg = String.Format(tmpMsg, (15 - ctr).ToString)
                'propigate our message
                WriteLogEntry(New LogItem(0, tmpMsg).ToString)

                'resave our file
                System.IO.File.WriteAllText(TrialLicFile, StringEx.RandomString(10) & (ctr + 1).ToString("0#") & StringEx.RandomString(10))
            End If
        Else
            ' When the check fails, only the tool button is disabled. The rest of the form stays
            ' usable.
            WriteLogEntry(New LogItem(0, "TM ToolBox has expired.").ToString)
            'disable our button
            btnToolbox.Enabled = False
        End If
    End Sub


#Region "Taskbar Button Clicks"

    Private Sub mnuOpenWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The selected workspace is looked up by its 1-based number. Any failure in the lookup
            ' or in Open is shown to the user rather than thrown.
            Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
            ws.Open()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "TM Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub mnuCloseWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseWS.Click
        ' This assumes mSelectedWS is at least 1. A value of 0 would ask the panel for index -1.
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.Close()
    End Sub

    Private Sub mnuCopyTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyTo.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        Dim fbd As New FolderBrowserDialog
        Dim tmpFileName As String = Nothing

        fbd.ShowNewFolderButton = True
        fbd.Description = "Copy Files To"


        ' Nothing is copied unless the user confirms a folder.
        If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'go through our list
            For Each tmpFile As String In ws.SelectedItems
                ' Files are placed flat in the chosen folder by file name only. If two selected
                ' files share a name, the later one replaces the earlier one.
                tmpFileName = fbd.SelectedPath & "\" & New IO.FileInfo(tmpFile).Name
                ' Any existing target is deleted first because File.Copy without the overwrite
                ' flag throws when the target already exists.
                If IO.File.Exists(tmpFileName) Then
                    IO.File.Delete(tmpFileName)
                End If
                IO.File.Copy(tmpFile, tmpFileName)
            Next
            ' The count comes from the SelectedItems array, so it matches the number of copies
            ' made in the loop.
            WriteLogEntry(New LogItem(mSelectedWS, ws.SelectedItems.GetLength(0).ToString & " Files Copied.").ToString)
        End If
    End Sub

#End Region

#Region "Tool Menu Clicks"

    Private Sub mnuFileSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSplit.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ' The tool type is set even when nothing is selected. In that case Do is skipped, but the
        ' workspace keeps the new ToolType.
        ws.ToolType = ToolBoxTool.FileSplit
        ' Do runs only when at least one file is selected in the workspace list.
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuAreaCodeUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAreaCodeUpdate.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileACUpdate
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileDuplicateCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDuplicateCheck.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileDupCheck
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileFindReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileFindReplace.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileFindReplace
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileJoin.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileJoin
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileLayout.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileLayout
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFilePad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePad.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FilePad
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileMod10Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileMod10Check.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileMod10
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFilePhoneNumberValidater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePhoneNumberValidater.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileNumberCleaner
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileUnique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileUnique.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileUnique
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileTimeZoneUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileTimeZoneUpdate.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileZoneUpdate
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFilePurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePurge.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FilePurge
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuUnixWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnixWindows.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileUnixWindows
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub

    Private Sub mnuFileSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSort.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ws.ToolType = ToolBoxTool.FileSort
        If ws.lv1.SelectedItems.Count > 0 Then ws.Do()
    End Sub
#End Region

#Region "About/Options Clicks"

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim abt As frmAbout
        Dim about_text As New Text.StringBuilder

        about_text.AppendLine("Product: TM Toolbox")
        about_text.AppendLine("Version: " & My.Application.Info.Version.ToString)
        ' Draws a divider line of 48 dashes between the version line and the contact lines.
        about_text.AppendLine(New String("-"c, 48))
        about_text.AppendLine("Company: Brightline Software")
        about_text.AppendLine("Web Site: www.brightline-software.example")
        about_text.AppendLine("Phone #: 1 (555) 010-0199")
        'add any other license information here

        abt = New frmAbout
        ' The text is placed into the label before ShowDialog, so it is already there when the
        ' dialog opens.
        abt.lblAbout.Text = about_text.ToString

        ' The dialog is modal to this form, so the main window is blocked until the About box
        ' closes.
        abt.ShowDialog(Me)
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        Dim opt As New frmOptions
        opt.ShowDialog(Me)
    End Sub

#End Region


    Private Sub mnuCopyFileToWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyFileToWS.Click
        Dim ofd As New OpenFileDialog
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        ' The last folder used is the starting point of the dialog. If it is empty or no longer
        ' exists, My Documents is used instead.
        Dim df As String = My.Settings.LastFolderOpened
        If String.IsNullOrEmpty(df) Then
            df = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Else
            If Not IO.Directory.Exists(df) Then
                df = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If
        End If
        ofd.InitialDirectory = df
        ofd.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        ofd.Multiselect = True

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' FileName is the first selected file. Its folder is saved right away, so the next
            ' dialog opens there even if a copy below fails.
            My.Settings.LastFolderOpened = New IO.FileInfo(ofd.FileName).DirectoryName
            My.Settings.Save()
            Dim FileInfo As System.IO.FileInfo
            For Each fname As String In ofd.FileNames
                'now copy the file to the workspace
                FileInfo = New System.IO.FileInfo(fname)

                ' Each file is logged before it is copied, so a file whose copy throws still shows
                ' up in the log.
                WriteLogEntry(New LogItem(ws.WSNumber, "Copying file into workspace " & ws.WSNumber.ToString & ": " & fname).ToString())

                ' The copy is renamed to a .txt extension with a "FileCopy_" prefix and overwrites
                ' any copy of the same name. For example, "list.csv" becomes "FileCopy_list.txt"
                ' and "list" becomes "FileCopy_list.txt".
                System.IO.File.Copy(fname, ws.WSRootPath & "FileCopy_" & IO.Path.ChangeExtension(FileInfo.Name, ".txt"), True)
            Next

            'tell ws to refresh
            ws.RefreshFileView()

        End If
    End Sub

    Private Sub mnuDeleteFileFromWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteFileFromWS.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)

        ' SubItems(2) of each list row holds the full path of the file on disk. The same column is
        ' used by the view and external viewer handlers.
        For Each fui As ListViewItem In ws.lv1.SelectedItems
            IO.File.Delete(fui.SubItems(2).Text)
        Next

        ' The list is rebuilt after the deletes, so rows for removed files disappear.
        ws.RefreshFileView()
    End Sub

    Private Sub mnuViewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFile.Click
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        If ws.lv1.SelectedItems.Count > 0 Then
            Dim lineCount As Integer
            ' Only the first selected file is shown.
            Dim newFile As IO.StreamReader = IO.File.OpenText(ws.lv1.SelectedItems.Item(0).SubItems(2).Text)
            Dim vf As New frmViewFile

            Do While newFile.Peek <> -1
                lineCount += 1
                ' Reads at most 249 lines. The counter is increased before the check, so on the
                ' 250th line the loop leaves without appending it.
                If lineCount > 249 Then Exit Do
                vf.TextBox1.AppendText(newFile.ReadLine & vbCrLf)
            Loop
            newFile.Close()
            vf.TextBox1.SelectionStart = vf.TextBox1.Text.Length
            ' Math.Min caps the title at 249 for long files. For a 10-line file, lineCount ends at
            ' 10 and the title reads "Sample Size: 10".
            vf.Text = "Sample Size: " & Math.Min(lineCount, 249).ToString
            vf.Show()
        End If
    End Sub

    Private Sub mnuViewFileExternalViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFileExternalViewer.Click
        Dim viewer As String = "Notepad.exe"
        Dim filename As String = String.Empty
        Dim ws As ctlWorkSpace = CType(FlowLayoutPanel1.Controls.Item(mSelectedWS - 1), ctlWorkSpace)
        If ws.lv1.SelectedItems.Count > 0 Then
            ' An empty ExtEditor setting keeps Notepad as the viewer.
            If My.Settings.ExtEditor <> String.Empty Then viewer = My.Settings.ExtEditor
            filename = ws.lv1.SelectedItems.Item(0).SubItems(2).Text

            ' Only the first selected file is opened, and the path is passed as the viewer's
            ' command-line argument.
            System.Diagnostics.Process.Start(viewer, filename)
        End If

    End Sub

#Region "MenuType"

    Private Sub mnuCheckCreditCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckCreditCard.Click
        'work on our cc check

        Dim cc As New frmCreditCardCheck

        cc.ShowDialog(Me)

    End Sub


    Private Sub mnuRegister_Click(sender As System.Object, e As System.EventArgs) Handles mnuRegister.Click
        Dim activateForm As LicenseInstallForm = New LicenseInstallForm()
        ' The license returned here is not used. OnLoad reads the license file again on the next
        ' start, as the message below tells the user.
        activateForm.ShowDialog("TM Toolbox", "www.brightline-software.example", _licenseFile)

        MessageBox.Show("Any changes will take affect the next time the application is started.", _
                             "Register", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub mnuGetUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGetUpdates.Click
        Dim url As String = My.Settings.UpdateURL
        Dim path As String = IO.Path.Combine(Application.StartupPath, "Update.exe")
        Dim arg As String = "-v {0} -u {1}"


        'trim off last forward slash if it exists
        If url.EndsWith("/") Then
            ' Only one trailing slash is removed. For example, "host/path//" becomes "host/path/".
            url = url.Substring(0, url.Length - 1)
        End If

        If IO.File.Exists(path) Then
            ' The version string passes through StringEx.ReturnNumeric and is handed to Update.exe
            ' as -v, with the trimmed URL as -u.
            arg = String.Format(arg, StringEx.ReturnNumeric(My.Application.Info.Version.ToString), url)
            Dim proc As Process
            proc = Process.Start(path, arg)
            ' The form waits until the updater exits before checking for the marker file, so the
            ' check sees what the updater left behind.
            proc.WaitForExit()
            proc.Dispose()

            ' A "restart" file left next to the executable signals that this instance should hand
            ' over to a new one. The marker is deleted so the new instance does not act on it.
            If IO.File.Exists(Application.StartupPath & "\restart") Then
                My.Settings.LastUpdate = Now
                ' The new instance is started before this form closes, so the two overlap briefly.
                Process.Start(Application.ExecutablePath)
                IO.File.Delete(Application.StartupPath & "\restart")
                My.Settings.LastUpdate = Now
                ' LastUpdate is saved before closing, so the next start shows the new date in the
                ' Get Updates menu text.
                My.Settings.Save()
                Me.Close()
            End If
        Else
            MessageBox.Show("Update.exe can not be found.", "TM ToolBox", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

#End Region

#Region "Options Menu"
    'menutype for Options
    Private Sub EditZonesFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditZonesFileToolStripMenuItem.Click
        ' This opens the data file that the constructor writes at startup. Edits saved here are
        ' kept because the constructor only writes these files when they are missing.
        System.Diagnostics.Process.Start("notepad.exe", Application.StartupPath & "\zones.txt")
    End Sub

    Private Sub EditZipCodeFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditZipCodeFileToolStripMenuItem.Click
        System.Diagnostics.Process.Start("notepad.exe", Application.StartupPath & "\zipcode.txt")
    End Sub

    Private Sub EditPatternFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditPatternFileToolStripMenuItem.Click
        System.Diagnostics.Process.Start("notepad.exe", Application.StartupPath & "\pattern.txt")
    End Sub

    Private Sub HelpDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpDocumentToolStripMenuItem.Click
        ' This opens the help file that the constructor rewrites on every start.
        Help.ShowHelp(Me, Application.StartupPath & "\TM Toolbox.chm", HelpNavigator.TableOfContents)
    End Sub

#End Region

    ''' <summary>
    ''' idx is the 1-based workspace number. Only the matching control at panel index idx - 1 is
    ''' highlighted, and every other control is reset to the default color.
    ''' </summary>
    Private Sub WorkSpaceChanged(ByVal idx As Integer)
        mSelectedWS = idx
        If FlowLayoutPanel1.Controls.Count > 0 Then
            For ctr As Integer = 0 To FlowLayoutPanel1.Controls.Count - 1
                If ctr = idx - 1 Then
                    ' The color is assigned only when it differs, which avoids setting BackColor
                    ' again for controls that already have it.
                    If FlowLayoutPanel1.Controls(ctr).BackColor <> Color.PowderBlue Then
                        FlowLayoutPanel1.Controls(ctr).BackColor = Color.PowderBlue
                    End If
                Else
                    If FlowLayoutPanel1.Controls(ctr).BackColor <> Color.WhiteSmoke Then
                        FlowLayoutPanel1.Controls(ctr).BackColor = Color.WhiteSmoke
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub MessageReceived(ByVal msg As String)
        ' Invoke runs WriteLogEntry on the UI thread and waits for it to finish, because this
        ' handler can be raised from a background thread and WriteLogEntry updates controls.
        Me.Invoke(New StringDelegate(AddressOf WriteLogEntry), msg)
        ' Only the first workspace control is invalidated, whichever one sent the message.
        FlowLayoutPanel1.Controls(0).Invalidate()
    End Sub

    ''' <summary>
    ''' Setting Maximum and Value to the new count moves the scrollbar to the end. That raises
    ''' ValueChanged whenever the value changes, which redraws the log label with the newest lines.
    ''' </summary>
    Private Sub WriteLogEntry(ByVal msg As String)
        mLog.Add(msg)
        Me.vsLog.Maximum = mLog.Count
        Me.vsLog.Value = mLog.Count
    End Sub

    Private Sub lblLog_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLog.DoubleClick
        ' Adds 100 numbered entries, which fills mLog enough to try out scrolling.
        For ctr As Integer = 1 To 100
            WriteLogEntry(New LogItem(0, "Hello " & ctr.ToString()).ToString)
        Next
    End Sub

    Private Sub vsLog_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vsLog.ValueChanged
        ' The window starts 5 entries before the scroll value and covers six indices, from sVal to
        ' sVal + 5.
        Dim sVal As Integer = vsLog.Value - 5
        Dim sb As New System.Text.StringBuilder
        ' Values below 1 are clamped to 0. For example, with 3 entries the value is 3, sVal
        ' becomes 0, and indices 0 to 2 are shown.
        If sVal < 1 Then sVal = 0
        For ctr As Integer = sVal To sVal + 5
            ' Indices past the end are skipped. With 10 entries the value is 10 and sVal is 5, so
            ' the loop shows indices 5 to 9, which are the last five lines.
            If ctr <= mLog.Count - 1 Then
                sb.AppendLine(mLog.Item(ctr).ToString)
            End If
        Next
        Me.lblLog.Text = sb.ToString()
    End Sub

End Class
