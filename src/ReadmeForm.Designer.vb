<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReadmeForm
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
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.CheckBox_Wordwrap = New System.Windows.Forms.CheckBox()
        Me.RichBoxReadme = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.Location = New System.Drawing.Point(387, 277)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'CheckBox_Wordwrap
        '
        Me.CheckBox_Wordwrap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_Wordwrap.AutoSize = True
        Me.CheckBox_Wordwrap.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Wordwrap.Checked = True
        Me.CheckBox_Wordwrap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Wordwrap.Location = New System.Drawing.Point(12, 280)
        Me.CheckBox_Wordwrap.Name = "CheckBox_Wordwrap"
        Me.CheckBox_Wordwrap.Size = New System.Drawing.Size(79, 17)
        Me.CheckBox_Wordwrap.TabIndex = 2
        Me.CheckBox_Wordwrap.Text = "Word wrap"
        Me.CheckBox_Wordwrap.UseVisualStyleBackColor = False
        '
        'RichBoxReadme
        '
        Me.RichBoxReadme.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichBoxReadme.BackColor = System.Drawing.Color.White
        Me.RichBoxReadme.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichBoxReadme.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichBoxReadme.ForeColor = System.Drawing.Color.Black
        Me.RichBoxReadme.Location = New System.Drawing.Point(12, 12)
        Me.RichBoxReadme.Name = "RichBoxReadme"
        Me.RichBoxReadme.ReadOnly = True
        Me.RichBoxReadme.Size = New System.Drawing.Size(450, 255)
        Me.RichBoxReadme.TabIndex = 3
        Me.RichBoxReadme.Text = ""
        '
        'Readme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(474, 311)
        Me.Controls.Add(Me.RichBoxReadme)
        Me.Controls.Add(Me.CheckBox_Wordwrap)
        Me.Controls.Add(Me.Button_OK)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(480, 340)
        Me.Name = "Readme"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Readme"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Wordwrap As System.Windows.Forms.CheckBox
    Friend WithEvents RichBoxReadme As System.Windows.Forms.RichTextBox
End Class
