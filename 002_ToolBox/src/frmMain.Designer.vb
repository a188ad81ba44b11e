<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.mnuCopyFileToWS = New System.Windows.Forms.ToolStripButton()
        Me.mnuDeleteFileFromWS = New System.Windows.Forms.ToolStripButton()
        Me.mnuCloseWS = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyTo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnToolbox = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuAreaCodeUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileDuplicateCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileFindReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileJoin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileMod10Check = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePad = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePhoneNumberValidater = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePurge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSplit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileTimeZoneUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileUnique = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnixWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewFileExternalViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCheckCreditCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGetUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditPatternFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditZipCodeFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditZonesFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblLog = New System.Windows.Forms.Label()
        Me.vsLog = New System.Windows.Forms.VScrollBar()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyFileToWS, Me.mnuDeleteFileFromWS, Me.mnuCloseWS, Me.ToolStripSeparator3, Me.mnuCopyTo, Me.ToolStripSeparator1, Me.btnToolbox, Me.ToolStripSeparator2, Me.mnuHelp})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'mnuCopyFileToWS
        '
        Me.mnuCopyFileToWS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuCopyFileToWS.Image = CType(resources.GetObject("mnuCopyFileToWS.Image"), System.Drawing.Image)
        Me.mnuCopyFileToWS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuCopyFileToWS.Name = "mnuCopyFileToWS"
        Me.mnuCopyFileToWS.Size = New System.Drawing.Size(23, 22)
        Me.mnuCopyFileToWS.Text = "Copy File(s) Into Work Space"
        '
        'mnuDeleteFileFromWS
        '
        Me.mnuDeleteFileFromWS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuDeleteFileFromWS.Image = CType(resources.GetObject("mnuDeleteFileFromWS.Image"), System.Drawing.Image)
        Me.mnuDeleteFileFromWS.ImageTransparentColor = System.Drawing.Color.White
        Me.mnuDeleteFileFromWS.Name = "mnuDeleteFileFromWS"
        Me.mnuDeleteFileFromWS.Size = New System.Drawing.Size(23, 22)
        Me.mnuDeleteFileFromWS.Text = "Delete File From Work Space"
        '
        'mnuCloseWS
        '
        Me.mnuCloseWS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuCloseWS.Image = CType(resources.GetObject("mnuCloseWS.Image"), System.Drawing.Image)
        Me.mnuCloseWS.ImageTransparentColor = System.Drawing.Color.White
        Me.mnuCloseWS.Name = "mnuCloseWS"
        Me.mnuCloseWS.Size = New System.Drawing.Size(23, 22)
        Me.mnuCloseWS.Text = "Erase Work Space"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'mnuCopyTo
        '
        Me.mnuCopyTo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuCopyTo.Image = CType(resources.GetObject("mnuCopyTo.Image"), System.Drawing.Image)
        Me.mnuCopyTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuCopyTo.Name = "mnuCopyTo"
        Me.mnuCopyTo.Size = New System.Drawing.Size(23, 22)
        Me.mnuCopyTo.Text = "Copy File(s) Out Of Work Space"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnToolbox
        '
        Me.btnToolbox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnToolbox.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAreaCodeUpdate, Me.mnuFileDuplicateCheck, Me.mnuFileFindReplace, Me.mnuFileJoin, Me.mnuFileLayout, Me.mnuFileMod10Check, Me.mnuFilePad, Me.mnuFilePhoneNumberValidater, Me.mnuFilePurge, Me.mnuFileSort, Me.mnuFileSplit, Me.mnuFileTimeZoneUpdate, Me.mnuFileUnique, Me.mnuUnixWindows, Me.ToolStripMenuItem2, Me.mnuViewFile, Me.mnuViewFileExternalViewer, Me.ToolStripMenuItem3, Me.mnuCheckCreditCard})
        Me.btnToolbox.Image = CType(resources.GetObject("btnToolbox.Image"), System.Drawing.Image)
        Me.btnToolbox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnToolbox.Name = "btnToolbox"
        Me.btnToolbox.Size = New System.Drawing.Size(29, 22)
        Me.btnToolbox.Text = "Tools"
        '
        'mnuAreaCodeUpdate
        '
        Me.mnuAreaCodeUpdate.Name = "mnuAreaCodeUpdate"
        Me.mnuAreaCodeUpdate.Size = New System.Drawing.Size(210, 22)
        Me.mnuAreaCodeUpdate.Text = "Area Code Update"
        '
        'mnuFileDuplicateCheck
        '
        Me.mnuFileDuplicateCheck.Name = "mnuFileDuplicateCheck"
        Me.mnuFileDuplicateCheck.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileDuplicateCheck.Text = "File Duplicate Check"
        '
        'mnuFileFindReplace
        '
        Me.mnuFileFindReplace.Name = "mnuFileFindReplace"
        Me.mnuFileFindReplace.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileFindReplace.Text = "File Find / Replace"
        '
        'mnuFileJoin
        '
        Me.mnuFileJoin.Name = "mnuFileJoin"
        Me.mnuFileJoin.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileJoin.Text = "File Join"
        '
        'mnuFileLayout
        '
        Me.mnuFileLayout.Name = "mnuFileLayout"
        Me.mnuFileLayout.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileLayout.Text = "File Layout"
        '
        'mnuFileMod10Check
        '
        Me.mnuFileMod10Check.Name = "mnuFileMod10Check"
        Me.mnuFileMod10Check.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileMod10Check.Text = "File Mod 10 Check"
        '
        'mnuFilePad
        '
        Me.mnuFilePad.Name = "mnuFilePad"
        Me.mnuFilePad.Size = New System.Drawing.Size(210, 22)
        Me.mnuFilePad.Text = "File Pad"
        '
        'mnuFilePhoneNumberValidater
        '
        Me.mnuFilePhoneNumberValidater.Name = "mnuFilePhoneNumberValidater"
        Me.mnuFilePhoneNumberValidater.Size = New System.Drawing.Size(210, 22)
        Me.mnuFilePhoneNumberValidater.Text = "File Number Cleaner"
        '
        'mnuFilePurge
        '
        Me.mnuFilePurge.Name = "mnuFilePurge"
        Me.mnuFilePurge.Size = New System.Drawing.Size(210, 22)
        Me.mnuFilePurge.Text = "File Purge"
        '
        'mnuFileSort
        '
        Me.mnuFileSort.Name = "mnuFileSort"
        Me.mnuFileSort.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileSort.Text = "File Sort"
        '
        'mnuFileSplit
        '
        Me.mnuFileSplit.Name = "mnuFileSplit"
        Me.mnuFileSplit.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileSplit.Text = "File Split"
        '
        'mnuFileTimeZoneUpdate
        '
        Me.mnuFileTimeZoneUpdate.Name = "mnuFileTimeZoneUpdate"
        Me.mnuFileTimeZoneUpdate.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileTimeZoneUpdate.Text = "File Time Zone Update"
        '
        'mnuFileUnique
        '
        Me.mnuFileUnique.Name = "mnuFileUnique"
        Me.mnuFileUnique.Size = New System.Drawing.Size(210, 22)
        Me.mnuFileUnique.Text = "File Unique"
        '
        'mnuUnixWindows
        '
        Me.mnuUnixWindows.Name = "mnuUnixWindows"
        Me.mnuUnixWindows.Size = New System.Drawing.Size(210, 22)
        Me.mnuUnixWindows.Text = "File Unix to Windows"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(207, 6)
        '
        'mnuViewFile
        '
        Me.mnuViewFile.Name = "mnuViewFile"
        Me.mnuViewFile.Size = New System.Drawing.Size(210, 22)
        Me.mnuViewFile.Text = "View File"
        '
        'mnuViewFileExternalViewer
        '
        Me.mnuViewFileExternalViewer.Name = "mnuViewFileExternalViewer"
        Me.mnuViewFileExternalViewer.Size = New System.Drawing.Size(210, 22)
        Me.mnuViewFileExternalViewer.Text = "View File (External Viewer)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(207, 6)
        '
        'mnuCheckCreditCard
        '
        Me.mnuCheckCreditCard.Name = "mnuCheckCreditCard"
        Me.mnuCheckCreditCard.Size = New System.Drawing.Size(210, 22)
        Me.mnuCheckCreditCard.Text = "Check Credit Card"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'mnuHelp
        '
        Me.mnuHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuRegister, Me.HelpDocumentToolStripMenuItem, Me.ToolStripMenuItem1, Me.mnuGetUpdates, Me.ToolStripMenuItem5, Me.EditPatternFileToolStripMenuItem, Me.EditZipCodeFileToolStripMenuItem, Me.EditZonesFileToolStripMenuItem, Me.ToolStripMenuItem4, Me.mnuAbout})
        Me.mnuHelp.Image = CType(resources.GetObject("mnuHelp.Image"), System.Drawing.Image)
        Me.mnuHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(29, 22)
        Me.mnuHelp.Text = "About / Options"
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(163, 22)
        Me.mnuOptions.Text = "Options"
        '
        'mnuRegister
        '
        Me.mnuRegister.Name = "mnuRegister"
        Me.mnuRegister.Size = New System.Drawing.Size(163, 22)
        Me.mnuRegister.Text = "Register Product"
        '
        'HelpDocumentToolStripMenuItem
        '
        Me.HelpDocumentToolStripMenuItem.Name = "HelpDocumentToolStripMenuItem"
        Me.HelpDocumentToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.HelpDocumentToolStripMenuItem.Text = "Help Documents"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(160, 6)
        '
        'mnuGetUpdates
        '
        Me.mnuGetUpdates.Name = "mnuGetUpdates"
        Me.mnuGetUpdates.Size = New System.Drawing.Size(163, 22)
        Me.mnuGetUpdates.Text = "Get Updates"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(160, 6)
        '
        'EditPatternFileToolStripMenuItem
        '
        Me.EditPatternFileToolStripMenuItem.Name = "EditPatternFileToolStripMenuItem"
        Me.EditPatternFileToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.EditPatternFileToolStripMenuItem.Text = "Edit Pattern.txt"
        '
        'EditZipCodeFileToolStripMenuItem
        '
        Me.EditZipCodeFileToolStripMenuItem.Name = "EditZipCodeFileToolStripMenuItem"
        Me.EditZipCodeFileToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.EditZipCodeFileToolStripMenuItem.Text = "Edit ZipCode.txt"
        '
        'EditZonesFileToolStripMenuItem
        '
        Me.EditZonesFileToolStripMenuItem.Name = "EditZonesFileToolStripMenuItem"
        Me.EditZonesFileToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.EditZonesFileToolStripMenuItem.Text = "Edit Zones.txt"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(160, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(163, 22)
        Me.mnuAbout.Text = "About"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(12, 31)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(666, 256)
        Me.FlowLayoutPanel1.TabIndex = 1
        Me.FlowLayoutPanel1.WrapContents = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.BackgroundImage = My.Resources.Resources.PCLogbackground
        Me.Panel1.Controls.Add(Me.lblLog)
        Me.Panel1.Location = New System.Drawing.Point(12, 293)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(645, 93)
        Me.Panel1.TabIndex = 3
        '
        'lblLog
        '
        Me.lblLog.BackColor = System.Drawing.Color.Transparent
        Me.lblLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLog.Location = New System.Drawing.Point(0, 0)
        Me.lblLog.Name = "lblLog"
        Me.lblLog.Size = New System.Drawing.Size(645, 93)
        Me.lblLog.TabIndex = 0
        '
        'vsLog
        '
        Me.vsLog.LargeChange = 1
        Me.vsLog.Location = New System.Drawing.Point(661, 290)
        Me.vsLog.Name = "vsLog"
        Me.vsLog.Size = New System.Drawing.Size(17, 96)
        Me.vsLog.TabIndex = 4
        Me.vsLog.Value = 1
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 392)
        Me.Controls.Add(Me.vsLog)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(698, 428)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TM ToolBox v 4.0.0"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuCloseWS As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnToolbox As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuAreaCodeUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileDuplicateCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileFindReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileJoin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileMod10Check As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePhoneNumberValidater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePurge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSplit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileUnique As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileTimeZoneUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyTo As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuUnixWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFileToWS As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteFileFromWS As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFileExternalViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGetUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCheckCreditCard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditPatternFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditZonesFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditZipCodeFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblLog As System.Windows.Forms.Label
    Friend WithEvents vsLog As System.Windows.Forms.VScrollBar

End Class
