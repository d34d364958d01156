<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RenamerForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RenamerForm))
        Me.ComboBoxFormatProfile = New System.Windows.Forms.ComboBox()
        Me.ButtonRename = New System.Windows.Forms.Button()
        Me.LabelFormatsInfo = New System.Windows.Forms.Label()
        Me.LabelCase = New System.Windows.Forms.Label()
        Me.ComboBoxCase = New System.Windows.Forms.ComboBox()
        Me.LabelGameIDLayout = New System.Windows.Forms.Label()
        Me.ComboBoxGameIDLayout = New System.Windows.Forms.ComboBox()
        Me.TextBoxFormatsInfo = New System.Windows.Forms.TextBox()
        Me.LabelRegion = New System.Windows.Forms.Label()
        Me.ComboBoxRegionLayout = New System.Windows.Forms.ComboBox()
        Me.TextBoxCurrentName = New System.Windows.Forms.TextBox()
        Me.TextBoxNewName = New System.Windows.Forms.TextBox()
        Me.TextBoxSPCharacters = New System.Windows.Forms.TextBox()
        Me.labelSPCharacters = New System.Windows.Forms.Label()
        Me.ButtonAdd = New System.Windows.Forms.Button()
        Me.ButtonRemove = New System.Windows.Forms.Button()
        Me.ButtonRestore = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ComboBoxFormatProfile
        '
        Me.ComboBoxFormatProfile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFormatProfile.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ComboBoxFormatProfile.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxFormatProfile.FormattingEnabled = True
        Me.ComboBoxFormatProfile.Location = New System.Drawing.Point(12, 237)
        Me.ComboBoxFormatProfile.Name = "ComboBoxFormatProfile"
        Me.ComboBoxFormatProfile.Size = New System.Drawing.Size(480, 21)
        Me.ComboBoxFormatProfile.TabIndex = 32
        '
        'ButtonRename
        '
        Me.ButtonRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRename.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonRename.ForeColor = System.Drawing.Color.Black
        Me.ButtonRename.Image = CType(resources.GetObject("ButtonRename.Image"), System.Drawing.Image)
        Me.ButtonRename.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRename.Location = New System.Drawing.Point(405, 266)
        Me.ButtonRename.Name = "ButtonRename"
        Me.ButtonRename.Size = New System.Drawing.Size(87, 23)
        Me.ButtonRename.TabIndex = 31
        Me.ButtonRename.Text = "Rename  "
        Me.ButtonRename.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonRename.UseVisualStyleBackColor = True
        '
        'LabelFormatsInfo
        '
        Me.LabelFormatsInfo.AutoSize = True
        Me.LabelFormatsInfo.Location = New System.Drawing.Point(176, 9)
        Me.LabelFormatsInfo.Name = "LabelFormatsInfo"
        Me.LabelFormatsInfo.Size = New System.Drawing.Size(206, 13)
        Me.LabelFormatsInfo.TabIndex = 41
        Me.LabelFormatsInfo.Text = "Available Parameters: ( Insensitive case )"
        '
        'LabelCase
        '
        Me.LabelCase.AutoSize = True
        Me.LabelCase.Location = New System.Drawing.Point(9, 94)
        Me.LabelCase.Name = "LabelCase"
        Me.LabelCase.Size = New System.Drawing.Size(70, 13)
        Me.LabelCase.TabIndex = 40
        Me.LabelCase.Text = "Output case:"
        '
        'ComboBoxCase
        '
        Me.ComboBoxCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ComboBoxCase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCase.FormattingEnabled = True
        Me.ComboBoxCase.Items.AddRange(New Object() {"Default Case", "Upper Case", "Lower Case"})
        Me.ComboBoxCase.Location = New System.Drawing.Point(12, 110)
        Me.ComboBoxCase.Name = "ComboBoxCase"
        Me.ComboBoxCase.Size = New System.Drawing.Size(158, 21)
        Me.ComboBoxCase.TabIndex = 39
        '
        'LabelGameIDLayout
        '
        Me.LabelGameIDLayout.AutoSize = True
        Me.LabelGameIDLayout.Location = New System.Drawing.Point(9, 52)
        Me.LabelGameIDLayout.Name = "LabelGameIDLayout"
        Me.LabelGameIDLayout.Size = New System.Drawing.Size(85, 13)
        Me.LabelGameIDLayout.TabIndex = 38
        Me.LabelGameIDLayout.Text = "Game ID layout:"
        '
        'ComboBoxGameIDLayout
        '
        Me.ComboBoxGameIDLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ComboBoxGameIDLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGameIDLayout.FormattingEnabled = True
        Me.ComboBoxGameIDLayout.Items.AddRange(New Object() {"XXXX#####", "XXXX-#####", "XXXX_#####"})
        Me.ComboBoxGameIDLayout.Location = New System.Drawing.Point(12, 68)
        Me.ComboBoxGameIDLayout.Name = "ComboBoxGameIDLayout"
        Me.ComboBoxGameIDLayout.Size = New System.Drawing.Size(158, 21)
        Me.ComboBoxGameIDLayout.TabIndex = 37
        '
        'TextBoxFormatsInfo
        '
        Me.TextBoxFormatsInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFormatsInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.TextBoxFormatsInfo.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.TextBoxFormatsInfo.Location = New System.Drawing.Point(178, 26)
        Me.TextBoxFormatsInfo.Multiline = True
        Me.TextBoxFormatsInfo.Name = "TextBoxFormatsInfo"
        Me.TextBoxFormatsInfo.ReadOnly = True
        Me.TextBoxFormatsInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxFormatsInfo.Size = New System.Drawing.Size(314, 105)
        Me.TextBoxFormatsInfo.TabIndex = 36
        Me.TextBoxFormatsInfo.Text = "%NAME%" & Global.Microsoft.VisualBasic.ChrW(9) & "-> Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%REGION%" & Global.Microsoft.VisualBasic.ChrW(9) & "-> US\" & _
    "EU\JP\AS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%ID%" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "-> XXXX-#####" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%DUMPER%" & Global.Microsoft.VisualBasic.ChrW(9) & "-> Dum" & _
    "perName" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%APPVER%" & Global.Microsoft.VisualBasic.ChrW(9) & "-> AppVersion" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%SP%" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "-> All Available S" & _
    "pecial characters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%SPACE%" & Global.Microsoft.VisualBasic.ChrW(9) & "-> White Space" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%NONE%" & Global.Microsoft.VisualBasic.ChrW(9) & "-> Empty\Remove"
        Me.TextBoxFormatsInfo.WordWrap = False
        '
        'LabelRegion
        '
        Me.LabelRegion.AutoSize = True
        Me.LabelRegion.Location = New System.Drawing.Point(9, 9)
        Me.LabelRegion.Name = "LabelRegion"
        Me.LabelRegion.Size = New System.Drawing.Size(77, 13)
        Me.LabelRegion.TabIndex = 35
        Me.LabelRegion.Text = "Region layout:"
        '
        'ComboBoxRegionLayout
        '
        Me.ComboBoxRegionLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ComboBoxRegionLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRegionLayout.FormattingEnabled = True
        Me.ComboBoxRegionLayout.Items.AddRange(New Object() {"#", "R#", "Region#", "REGION#", "US\EU\JP\AS\KO", "NTSC-U\PAL\NTSC-J", "USA\EUR\ASIA\KOR\JPN"})
        Me.ComboBoxRegionLayout.Location = New System.Drawing.Point(12, 26)
        Me.ComboBoxRegionLayout.Name = "ComboBoxRegionLayout"
        Me.ComboBoxRegionLayout.Size = New System.Drawing.Size(158, 21)
        Me.ComboBoxRegionLayout.TabIndex = 34
        '
        'TextBoxCurrentName
        '
        Me.TextBoxCurrentName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxCurrentName.Location = New System.Drawing.Point(12, 141)
        Me.TextBoxCurrentName.Name = "TextBoxCurrentName"
        Me.TextBoxCurrentName.ReadOnly = True
        Me.TextBoxCurrentName.Size = New System.Drawing.Size(480, 20)
        Me.TextBoxCurrentName.TabIndex = 42
        '
        'TextBoxNewName
        '
        Me.TextBoxNewName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNewName.Location = New System.Drawing.Point(12, 167)
        Me.TextBoxNewName.Name = "TextBoxNewName"
        Me.TextBoxNewName.ReadOnly = True
        Me.TextBoxNewName.Size = New System.Drawing.Size(480, 20)
        Me.TextBoxNewName.TabIndex = 43
        '
        'TextBoxSPCharacters
        '
        Me.TextBoxSPCharacters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSPCharacters.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TextBoxSPCharacters.Location = New System.Drawing.Point(12, 211)
        Me.TextBoxSPCharacters.Name = "TextBoxSPCharacters"
        Me.TextBoxSPCharacters.Size = New System.Drawing.Size(480, 20)
        Me.TextBoxSPCharacters.TabIndex = 45
        Me.TextBoxSPCharacters.Text = "%SP%>%NONE% | %SPACE%>_"
        '
        'labelSPCharacters
        '
        Me.labelSPCharacters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSPCharacters.AutoSize = True
        Me.labelSPCharacters.Location = New System.Drawing.Point(9, 192)
        Me.labelSPCharacters.Name = "labelSPCharacters"
        Me.labelSPCharacters.Size = New System.Drawing.Size(480, 13)
        Me.labelSPCharacters.TabIndex = 44
        Me.labelSPCharacters.Text = "Replace special characters\texts ( use > between texts, and | as a separator for " & _
    "multiple replace )"
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAdd.ForeColor = System.Drawing.Color.Black
        Me.ButtonAdd.Image = My.Resources.Resources.ok
        Me.ButtonAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAdd.Location = New System.Drawing.Point(11, 266)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(87, 23)
        Me.ButtonAdd.TabIndex = 46
        Me.ButtonAdd.Text = "Add"
        Me.ButtonAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'ButtonRemove
        '
        Me.ButtonRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonRemove.ForeColor = System.Drawing.Color.Black
        Me.ButtonRemove.Image = My.Resources.Resources.no
        Me.ButtonRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRemove.Location = New System.Drawing.Point(104, 266)
        Me.ButtonRemove.Name = "ButtonRemove"
        Me.ButtonRemove.Size = New System.Drawing.Size(87, 23)
        Me.ButtonRemove.TabIndex = 47
        Me.ButtonRemove.Text = "Remove"
        Me.ButtonRemove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonRemove.UseVisualStyleBackColor = True
        '
        'ButtonRestore
        '
        Me.ButtonRestore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRestore.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonRestore.ForeColor = System.Drawing.Color.Black
        Me.ButtonRestore.Image = My.Resources.Resources.reload
        Me.ButtonRestore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRestore.Location = New System.Drawing.Point(197, 266)
        Me.ButtonRestore.Name = "ButtonRestore"
        Me.ButtonRestore.Size = New System.Drawing.Size(87, 23)
        Me.ButtonRestore.TabIndex = 48
        Me.ButtonRestore.Text = "Restore"
        Me.ButtonRestore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonRestore.UseVisualStyleBackColor = True
        '
        'RenamerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(504, 301)
        Me.Controls.Add(Me.ButtonRestore)
        Me.Controls.Add(Me.ButtonRemove)
        Me.Controls.Add(Me.ButtonAdd)
        Me.Controls.Add(Me.TextBoxSPCharacters)
        Me.Controls.Add(Me.labelSPCharacters)
        Me.Controls.Add(Me.TextBoxNewName)
        Me.Controls.Add(Me.TextBoxCurrentName)
        Me.Controls.Add(Me.LabelFormatsInfo)
        Me.Controls.Add(Me.LabelCase)
        Me.Controls.Add(Me.ComboBoxCase)
        Me.Controls.Add(Me.LabelGameIDLayout)
        Me.Controls.Add(Me.ComboBoxGameIDLayout)
        Me.Controls.Add(Me.TextBoxFormatsInfo)
        Me.Controls.Add(Me.LabelRegion)
        Me.Controls.Add(Me.ComboBoxRegionLayout)
        Me.Controls.Add(Me.ComboBoxFormatProfile)
        Me.Controls.Add(Me.ButtonRename)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(510, 330)
        Me.Name = "RenamerForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Renamer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBoxFormatProfile As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonRename As System.Windows.Forms.Button
    Friend WithEvents LabelFormatsInfo As System.Windows.Forms.Label
    Friend WithEvents LabelCase As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCase As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGameIDLayout As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGameIDLayout As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxFormatsInfo As System.Windows.Forms.TextBox
    Friend WithEvents LabelRegion As System.Windows.Forms.Label
    Friend WithEvents ComboBoxRegionLayout As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxCurrentName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNewName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSPCharacters As System.Windows.Forms.TextBox
    Friend WithEvents labelSPCharacters As System.Windows.Forms.Label
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonRemove As System.Windows.Forms.Button
    Friend WithEvents ButtonRestore As System.Windows.Forms.Button
End Class
