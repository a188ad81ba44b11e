<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurge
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.lblSample1 = New System.Windows.Forms.Label
        Me.txtFileSample1 = New System.Windows.Forms.TextBox
        Me.lblSample2 = New System.Windows.Forms.Label
        Me.txtFileSample2 = New System.Windows.Forms.TextBox
        Me.lblPos1 = New System.Windows.Forms.Label
        Me.txtPos1 = New System.Windows.Forms.TextBox
        Me.lblPos2 = New System.Windows.Forms.Label
        Me.txtPos2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboPurgeID = New System.Windows.Forms.ComboBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(707, 238)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'lblSample1
        '
        Me.lblSample1.AutoSize = True
        Me.lblSample1.Location = New System.Drawing.Point(12, 9)
        Me.lblSample1.Name = "lblSample1"
        Me.lblSample1.TabIndex = 2
        Me.lblSample1.Text = "File Sample"
        '
        'txtFileSample1
        '
        Me.txtFileSample1.Location = New System.Drawing.Point(12, 28)
        Me.txtFileSample1.Multiline = True
        Me.txtFileSample1.Name = "txtFileSample1"
        Me.txtFileSample1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFileSample1.Size = New System.Drawing.Size(411, 105)
        Me.txtFileSample1.TabIndex = 3
        '
        'lblSample2
        '
        Me.lblSample2.AutoSize = True
        Me.lblSample2.Location = New System.Drawing.Point(440, 9)
        Me.lblSample2.Name = "lblSample2"
        Me.lblSample2.TabIndex = 4
        Me.lblSample2.Text = "File Sample"
        '
        'txtFileSample2
        '
        Me.txtFileSample2.Location = New System.Drawing.Point(440, 28)
        Me.txtFileSample2.Multiline = True
        Me.txtFileSample2.Name = "txtFileSample2"
        Me.txtFileSample2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFileSample2.Size = New System.Drawing.Size(411, 105)
        Me.txtFileSample2.TabIndex = 5
        '
        'lblPos1
        '
        Me.lblPos1.AutoSize = True
        Me.lblPos1.Location = New System.Drawing.Point(12, 148)
        Me.lblPos1.Name = "lblPos1"
        Me.lblPos1.TabIndex = 6
        Me.lblPos1.Text = "File Id"
        '
        'txtPos1
        '
        Me.txtPos1.Location = New System.Drawing.Point(130, 145)
        Me.txtPos1.Name = "txtPos1"
        Me.txtPos1.Size = New System.Drawing.Size(54, 20)
        Me.txtPos1.TabIndex = 7
        Me.txtPos1.Text = "0"
        Me.txtPos1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPos2
        '
        Me.lblPos2.AutoSize = True
        Me.lblPos2.Location = New System.Drawing.Point(440, 148)
        Me.lblPos2.Name = "lblPos2"
        Me.lblPos2.TabIndex = 8
        Me.lblPos2.Text = "File Id"
        '
        'txtPos2
        '
        Me.txtPos2.Location = New System.Drawing.Point(558, 145)
        Me.txtPos2.Name = "txtPos2"
        Me.txtPos2.Size = New System.Drawing.Size(54, 20)
        Me.txtPos2.TabIndex = 9
        Me.txtPos2.Text = "0"
        Me.txtPos2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 188)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Purge file Id:"
        '
        'cboPurgeID
        '
        Me.cboPurgeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPurgeID.Location = New System.Drawing.Point(130, 185)
        Me.cboPurgeID.Name = "cboPurgeID"
        Me.cboPurgeID.Size = New System.Drawing.Size(54, 21)
        Me.cboPurgeID.TabIndex = 11
        '
        'frmPurge
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(865, 279)
        Me.Controls.Add(Me.lblSample1)
        Me.Controls.Add(Me.txtFileSample1)
        Me.Controls.Add(Me.lblSample2)
        Me.Controls.Add(Me.txtFileSample2)
        Me.Controls.Add(Me.lblPos1)
        Me.Controls.Add(Me.txtPos1)
        Me.Controls.Add(Me.lblPos2)
        Me.Controls.Add(Me.txtPos2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboPurgeID)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPurge"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File Purge"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblSample1 As System.Windows.Forms.Label
    Friend WithEvents txtFileSample1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSample2 As System.Windows.Forms.Label
    Friend WithEvents txtFileSample2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPos1 As System.Windows.Forms.Label
    Friend WithEvents txtPos1 As System.Windows.Forms.TextBox
    Friend WithEvents lblPos2 As System.Windows.Forms.Label
    Friend WithEvents txtPos2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPurgeID As System.Windows.Forms.ComboBox

End Class
