<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTPForm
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
        Me.components = New System.ComponentModel.Container()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.NumericUpDownPort = New System.Windows.Forms.NumericUpDown()
        Me.LabelHost = New System.Windows.Forms.Label()
        Me.MaskedTextBoxHost = New System.Windows.Forms.MaskedTextBox()
        Me.LabelPort = New System.Windows.Forms.Label()
        Me.ComboBoxUploadToPath = New System.Windows.Forms.ComboBox()
        Me.LabelUploadToPath = New System.Windows.Forms.Label()
        Me.ButtonUpload = New System.Windows.Forms.Button()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.StatusStripDetails = New System.Windows.Forms.StatusStrip()
        Me.ToolStripSplitButtonLog = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripStatusLabelStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ComboBoxRoot = New System.Windows.Forms.ComboBox()
        Me.TimerUpdater = New System.Windows.Forms.Timer(Me.components)
        Me.RadioButtonOverwrite = New System.Windows.Forms.RadioButton()
        Me.RadioButtonOverwriteMismatches = New System.Windows.Forms.RadioButton()
        Me.CheckBoxAutoClose = New System.Windows.Forms.CheckBox()
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStripDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(252, 131)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "Close"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'NumericUpDownPort
        '
        Me.NumericUpDownPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDownPort.Location = New System.Drawing.Point(252, 28)
        Me.NumericUpDownPort.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDownPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownPort.Name = "NumericUpDownPort"
        Me.NumericUpDownPort.Size = New System.Drawing.Size(75, 20)
        Me.NumericUpDownPort.TabIndex = 2
        Me.NumericUpDownPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownPort.Value = New Decimal(New Integer() {1337, 0, 0, 0})
        '
        'LabelHost
        '
        Me.LabelHost.AutoSize = True
        Me.LabelHost.Location = New System.Drawing.Point(10, 9)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(33, 13)
        Me.LabelHost.TabIndex = 3
        Me.LabelHost.Text = "Host:"
        '
        'MaskedTextBoxHost
        '
        Me.MaskedTextBoxHost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MaskedTextBoxHost.Location = New System.Drawing.Point(12, 28)
        Me.MaskedTextBoxHost.Name = "MaskedTextBoxHost"
        Me.MaskedTextBoxHost.ResetOnSpace = False
        Me.MaskedTextBoxHost.Size = New System.Drawing.Size(234, 20)
        Me.MaskedTextBoxHost.TabIndex = 4
        Me.MaskedTextBoxHost.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelPort
        '
        Me.LabelPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelPort.AutoSize = True
        Me.LabelPort.Location = New System.Drawing.Point(250, 9)
        Me.LabelPort.Name = "LabelPort"
        Me.LabelPort.Size = New System.Drawing.Size(31, 13)
        Me.LabelPort.TabIndex = 5
        Me.LabelPort.Text = "Port:"
        '
        'ComboBoxUploadToPath
        '
        Me.ComboBoxUploadToPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxUploadToPath.Enabled = False
        Me.ComboBoxUploadToPath.FormattingEnabled = True
        Me.ComboBoxUploadToPath.Location = New System.Drawing.Point(93, 73)
        Me.ComboBoxUploadToPath.Name = "ComboBoxUploadToPath"
        Me.ComboBoxUploadToPath.Size = New System.Drawing.Size(234, 21)
        Me.ComboBoxUploadToPath.TabIndex = 6
        '
        'LabelUploadToPath
        '
        Me.LabelUploadToPath.AutoSize = True
        Me.LabelUploadToPath.Location = New System.Drawing.Point(10, 54)
        Me.LabelUploadToPath.Name = "LabelUploadToPath"
        Me.LabelUploadToPath.Size = New System.Drawing.Size(57, 13)
        Me.LabelUploadToPath.TabIndex = 7
        Me.LabelUploadToPath.Text = "Upload to:"
        '
        'ButtonUpload
        '
        Me.ButtonUpload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpload.Enabled = False
        Me.ButtonUpload.Location = New System.Drawing.Point(93, 131)
        Me.ButtonUpload.Name = "ButtonUpload"
        Me.ButtonUpload.Size = New System.Drawing.Size(75, 23)
        Me.ButtonUpload.TabIndex = 8
        Me.ButtonUpload.Text = "Upload"
        Me.ButtonUpload.UseVisualStyleBackColor = True
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonConnect.Location = New System.Drawing.Point(12, 131)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(75, 23)
        Me.ButtonConnect.TabIndex = 9
        Me.ButtonConnect.Text = "Connect"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'StatusStripDetails
        '
        Me.StatusStripDetails.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButtonLog, Me.ToolStripStatusLabelStatus})
        Me.StatusStripDetails.Location = New System.Drawing.Point(0, 169)
        Me.StatusStripDetails.Name = "StatusStripDetails"
        Me.StatusStripDetails.Size = New System.Drawing.Size(339, 22)
        Me.StatusStripDetails.SizingGrip = False
        Me.StatusStripDetails.TabIndex = 10
        Me.StatusStripDetails.Text = "StatusStrip"
        '
        'ToolStripSplitButtonLog
        '
        Me.ToolStripSplitButtonLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButtonLog.DropDownButtonWidth = 0
        Me.ToolStripSplitButtonLog.Image = My.Resources.Resources.infos0
        Me.ToolStripSplitButtonLog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButtonLog.Name = "ToolStripSplitButtonLog"
        Me.ToolStripSplitButtonLog.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripSplitButtonLog.Text = "..."
        '
        'ToolStripStatusLabelStatus
        '
        Me.ToolStripStatusLabelStatus.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabelStatus.Name = "ToolStripStatusLabelStatus"
        Me.ToolStripStatusLabelStatus.Size = New System.Drawing.Size(16, 17)
        Me.ToolStripStatusLabelStatus.Text = "..."
        '
        'ComboBoxRoot
        '
        Me.ComboBoxRoot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRoot.Enabled = False
        Me.ComboBoxRoot.FormattingEnabled = True
        Me.ComboBoxRoot.Items.AddRange(New Object() {"ur0:", "ux0:"})
        Me.ComboBoxRoot.Location = New System.Drawing.Point(12, 73)
        Me.ComboBoxRoot.Name = "ComboBoxRoot"
        Me.ComboBoxRoot.Size = New System.Drawing.Size(75, 21)
        Me.ComboBoxRoot.TabIndex = 11
        '
        'TimerUpdater
        '
        Me.TimerUpdater.Enabled = True
        Me.TimerUpdater.Interval = 500
        '
        'RadioButtonOverwrite
        '
        Me.RadioButtonOverwrite.AutoSize = True
        Me.RadioButtonOverwrite.Location = New System.Drawing.Point(93, 52)
        Me.RadioButtonOverwrite.Name = "RadioButtonOverwrite"
        Me.RadioButtonOverwrite.Size = New System.Drawing.Size(73, 17)
        Me.RadioButtonOverwrite.TabIndex = 13
        Me.RadioButtonOverwrite.Text = "Overwrite"
        Me.RadioButtonOverwrite.UseVisualStyleBackColor = True
        '
        'RadioButtonOverwriteMismatches
        '
        Me.RadioButtonOverwriteMismatches.AutoSize = True
        Me.RadioButtonOverwriteMismatches.Checked = True
        Me.RadioButtonOverwriteMismatches.Location = New System.Drawing.Point(172, 52)
        Me.RadioButtonOverwriteMismatches.Name = "RadioButtonOverwriteMismatches"
        Me.RadioButtonOverwriteMismatches.Size = New System.Drawing.Size(131, 17)
        Me.RadioButtonOverwriteMismatches.TabIndex = 14
        Me.RadioButtonOverwriteMismatches.TabStop = True
        Me.RadioButtonOverwriteMismatches.Text = "Overwrite Mismatches"
        Me.RadioButtonOverwriteMismatches.UseVisualStyleBackColor = True
        '
        'CheckBoxAutoClose
        '
        Me.CheckBoxAutoClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAutoClose.AutoSize = True
        Me.CheckBoxAutoClose.Location = New System.Drawing.Point(13, 105)
        Me.CheckBoxAutoClose.Name = "CheckBoxAutoClose"
        Me.CheckBoxAutoClose.Size = New System.Drawing.Size(244, 17)
        Me.CheckBoxAutoClose.TabIndex = 15
        Me.CheckBoxAutoClose.Text = "Close application when uploading is complete."
        Me.CheckBoxAutoClose.UseVisualStyleBackColor = True
        '
        'FTPForm
        '
        Me.AcceptButton = Me.ButtonConnect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(339, 191)
        Me.Controls.Add(Me.CheckBoxAutoClose)
        Me.Controls.Add(Me.RadioButtonOverwriteMismatches)
        Me.Controls.Add(Me.RadioButtonOverwrite)
        Me.Controls.Add(Me.ComboBoxRoot)
        Me.Controls.Add(Me.StatusStripDetails)
        Me.Controls.Add(Me.ButtonConnect)
        Me.Controls.Add(Me.ButtonUpload)
        Me.Controls.Add(Me.LabelUploadToPath)
        Me.Controls.Add(Me.ComboBoxUploadToPath)
        Me.Controls.Add(Me.LabelPort)
        Me.Controls.Add(Me.MaskedTextBoxHost)
        Me.Controls.Add(Me.LabelHost)
        Me.Controls.Add(Me.NumericUpDownPort)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(345, 220)
        Me.Name = "FTPForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FTP Transfer"
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStripDetails.ResumeLayout(False)
        Me.StatusStripDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelHost As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBoxHost As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LabelPort As System.Windows.Forms.Label
    Friend WithEvents ComboBoxUploadToPath As System.Windows.Forms.ComboBox
    Friend WithEvents LabelUploadToPath As System.Windows.Forms.Label
    Friend WithEvents ButtonUpload As System.Windows.Forms.Button
    Friend WithEvents ButtonConnect As System.Windows.Forms.Button
    Friend WithEvents StatusStripDetails As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabelStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSplitButtonLog As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ComboBoxRoot As System.Windows.Forms.ComboBox
    Friend WithEvents TimerUpdater As System.Windows.Forms.Timer
    Friend WithEvents RadioButtonOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOverwriteMismatches As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxAutoClose As System.Windows.Forms.CheckBox
End Class
