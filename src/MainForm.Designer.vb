Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ImageListIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonCompleteScan = New System.Windows.Forms.Button()
        Me.ButtonEnablePre = New System.Windows.Forms.Button()
        Me.ButtonDisablePre = New System.Windows.Forms.Button()
        Me.ButtonCreate = New System.Windows.Forms.Button()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.ButtonCheck4Updates = New System.Windows.Forms.Button()
        Me.ButtonImport = New System.Windows.Forms.Button()
        Me.StatusStripDetails = New System.Windows.Forms.StatusStrip()
        Me.ToolStripSplitButtonLog = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripStatusLabelStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BackgroundWorkerLoad = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorkerUpdateChecker = New System.ComponentModel.BackgroundWorker()
        Me.MenuStripTool = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.BrowseLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateVPKInstallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractVPKContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportLoaderModulesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportLoaderModulesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForGameUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CompleteFilesScanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HashFilesCrc32ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.FTPTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindFilesFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.AccessPremissionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableSAFEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableUNSAFEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.VPKsCompressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBoxCompression = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.VPKsAssociationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssociateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnAssociateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAppNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAppVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAppRegionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAppTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAppPremissionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowDumperVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BubbleIconStyleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoFontColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowConfirmationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StandardButtonsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveHashesToSFVFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullVPKInsteadOfInstallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScanAllFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.FlatViewFilesFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FTPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadmeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomepageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeViewDirs = New System.Windows.Forms.TreeView()
        Me.LabelLoading = New System.Windows.Forms.Label()
        Me.ListViewFiles = New System.Windows.Forms.ListView()
        Me.ColumnFiles = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonDetail = New System.Windows.Forms.Button()
        Me.ToolTipInfos = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonOpenFile = New System.Windows.Forms.Button()
        Me.ButtonOpenFolder = New System.Windows.Forms.Button()
        Me.ButtonReload = New System.Windows.Forms.Button()
        Me.ButtonBrowse = New System.Windows.Forms.Button()
        Me.ButtonHashFiles = New System.Windows.Forms.Button()
        Me.ButtonShowLogs = New System.Windows.Forms.Button()
        Me.ButtonInfos = New System.Windows.Forms.Button()
        Me.ContextMenuStripMenus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExtractToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrowseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrameBoxImage = New VPK_Viewer.Frame.FrameBox()
        Me.StatusStripDetails.SuspendLayout()
        Me.MenuStripTool.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStripMenus.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListIcons
        '
        Me.ImageListIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ButtonCompleteScan
        '
        Me.ButtonCompleteScan.Enabled = False
        Me.ButtonCompleteScan.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonCompleteScan.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonCompleteScan.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonCompleteScan.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonCompleteScan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCompleteScan.Image = My.Resources.Resources.searchbin
        Me.ButtonCompleteScan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCompleteScan.Location = New System.Drawing.Point(96, 150)
        Me.ButtonCompleteScan.Name = "ButtonCompleteScan"
        Me.ButtonCompleteScan.Size = New System.Drawing.Size(81, 23)
        Me.ButtonCompleteScan.TabIndex = 50
        Me.ButtonCompleteScan.Text = "Scan"
        Me.ButtonCompleteScan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonCompleteScan, "Complete Files Scan")
        Me.ButtonCompleteScan.UseVisualStyleBackColor = True
        Me.ButtonCompleteScan.Visible = False
        '
        'ButtonEnablePre
        '
        Me.ButtonEnablePre.BackColor = System.Drawing.Color.White
        Me.ButtonEnablePre.Enabled = False
        Me.ButtonEnablePre.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonEnablePre.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonEnablePre.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonEnablePre.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonEnablePre.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonEnablePre.Image = My.Resources.Resources.unsafe
        Me.ButtonEnablePre.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEnablePre.Location = New System.Drawing.Point(12, 179)
        Me.ButtonEnablePre.Name = "ButtonEnablePre"
        Me.ButtonEnablePre.Size = New System.Drawing.Size(78, 23)
        Me.ButtonEnablePre.TabIndex = 52
        Me.ButtonEnablePre.Text = "Unsafe"
        Me.ButtonEnablePre.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonEnablePre, "Enable Access Premissions ( UNSAFE )")
        Me.ButtonEnablePre.UseVisualStyleBackColor = False
        Me.ButtonEnablePre.Visible = False
        '
        'ButtonDisablePre
        '
        Me.ButtonDisablePre.BackColor = System.Drawing.Color.White
        Me.ButtonDisablePre.Enabled = False
        Me.ButtonDisablePre.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonDisablePre.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonDisablePre.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonDisablePre.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonDisablePre.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonDisablePre.Image = My.Resources.Resources.safe
        Me.ButtonDisablePre.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDisablePre.Location = New System.Drawing.Point(12, 150)
        Me.ButtonDisablePre.Name = "ButtonDisablePre"
        Me.ButtonDisablePre.Size = New System.Drawing.Size(78, 23)
        Me.ButtonDisablePre.TabIndex = 51
        Me.ButtonDisablePre.Text = "Safe"
        Me.ButtonDisablePre.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonDisablePre, "Disable Access Premissions ( SAFE )")
        Me.ButtonDisablePre.UseVisualStyleBackColor = False
        Me.ButtonDisablePre.Visible = False
        '
        'ButtonCreate
        '
        Me.ButtonCreate.Enabled = False
        Me.ButtonCreate.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonCreate.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonCreate.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonCreate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonCreate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCreate.Image = My.Resources.Resources.package
        Me.ButtonCreate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCreate.Location = New System.Drawing.Point(96, 34)
        Me.ButtonCreate.Name = "ButtonCreate"
        Me.ButtonCreate.Size = New System.Drawing.Size(81, 23)
        Me.ButtonCreate.TabIndex = 53
        Me.ButtonCreate.Text = "Create"
        Me.ButtonCreate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonCreate, "Create VPK")
        Me.ButtonCreate.UseVisualStyleBackColor = True
        Me.ButtonCreate.Visible = False
        '
        'ButtonExport
        '
        Me.ButtonExport.Enabled = False
        Me.ButtonExport.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonExport.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonExport.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonExport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonExport.Image = My.Resources.Resources.r0up
        Me.ButtonExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonExport.Location = New System.Drawing.Point(96, 63)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(81, 23)
        Me.ButtonExport.TabIndex = 47
        Me.ButtonExport.Text = "Export"
        Me.ButtonExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonExport, "Export Loader\Modules")
        Me.ButtonExport.UseVisualStyleBackColor = True
        Me.ButtonExport.Visible = False
        '
        'ButtonCheck4Updates
        '
        Me.ButtonCheck4Updates.Enabled = False
        Me.ButtonCheck4Updates.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonCheck4Updates.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonCheck4Updates.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonCheck4Updates.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonCheck4Updates.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCheck4Updates.Image = My.Resources.Resources.recheck
        Me.ButtonCheck4Updates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCheck4Updates.Location = New System.Drawing.Point(96, 121)
        Me.ButtonCheck4Updates.Name = "ButtonCheck4Updates"
        Me.ButtonCheck4Updates.Size = New System.Drawing.Size(81, 23)
        Me.ButtonCheck4Updates.TabIndex = 49
        Me.ButtonCheck4Updates.Text = "Update"
        Me.ButtonCheck4Updates.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonCheck4Updates, "Check for Game Updates")
        Me.ButtonCheck4Updates.UseVisualStyleBackColor = True
        Me.ButtonCheck4Updates.Visible = False
        '
        'ButtonImport
        '
        Me.ButtonImport.Enabled = False
        Me.ButtonImport.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonImport.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonImport.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonImport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonImport.Image = My.Resources.Resources.r0down
        Me.ButtonImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonImport.Location = New System.Drawing.Point(96, 92)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(81, 23)
        Me.ButtonImport.TabIndex = 48
        Me.ButtonImport.Text = "Import"
        Me.ButtonImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonImport, "Import Loader\Modules")
        Me.ButtonImport.UseVisualStyleBackColor = True
        Me.ButtonImport.Visible = False
        '
        'StatusStripDetails
        '
        Me.StatusStripDetails.AllowMerge = False
        Me.StatusStripDetails.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButtonLog, Me.ToolStripStatusLabelStatus})
        Me.StatusStripDetails.Location = New System.Drawing.Point(0, 493)
        Me.StatusStripDetails.MinimumSize = New System.Drawing.Size(548, 22)
        Me.StatusStripDetails.Name = "StatusStripDetails"
        Me.StatusStripDetails.Size = New System.Drawing.Size(548, 22)
        Me.StatusStripDetails.SizingGrip = False
        Me.StatusStripDetails.TabIndex = 44
        Me.StatusStripDetails.Text = "..."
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
        Me.ToolStripStatusLabelStatus.AutoSize = False
        Me.ToolStripStatusLabelStatus.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabelStatus.Name = "ToolStripStatusLabelStatus"
        Me.ToolStripStatusLabelStatus.Size = New System.Drawing.Size(512, 17)
        Me.ToolStripStatusLabelStatus.Spring = True
        Me.ToolStripStatusLabelStatus.Text = "..."
        Me.ToolStripStatusLabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BackgroundWorkerLoad
        '
        Me.BackgroundWorkerLoad.WorkerReportsProgress = True
        Me.BackgroundWorkerLoad.WorkerSupportsCancellation = True
        '
        'BackgroundWorkerUpdateChecker
        '
        Me.BackgroundWorkerUpdateChecker.WorkerReportsProgress = True
        Me.BackgroundWorkerUpdateChecker.WorkerSupportsCancellation = True
        '
        'MenuStripTool
        '
        Me.MenuStripTool.BackColor = System.Drawing.Color.Transparent
        Me.MenuStripTool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.MiscToolStripMenuItem, Me.FTPToolStripMenuItem, Me.FindToolStripMenuItem, Me.RenameToolStripMenuItem, Me.InfosToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStripTool.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripTool.Name = "MenuStripTool"
        Me.MenuStripTool.Padding = New System.Windows.Forms.Padding(6, 4, 6, 2)
        Me.MenuStripTool.Size = New System.Drawing.Size(548, 26)
        Me.MenuStripTool.TabIndex = 46
        Me.MenuStripTool.Text = "MenuStripTool"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFileToolStripMenuItem, Me.OpenFolderToolStripMenuItem, Me.ToolStripSeparator4, Me.ReloadToolStripMenuItem, Me.ToolStripSeparator5, Me.BrowseLocationToolStripMenuItem, Me.ToolStripSeparator6, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Image = My.Resources.Resources.fileImg
        Me.FileToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenFileToolStripMenuItem
        '
        Me.OpenFileToolStripMenuItem.Image = My.Resources.Resources.vpkfile16OpenFade
        Me.OpenFileToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OpenFileToolStripMenuItem.Name = "OpenFileToolStripMenuItem"
        Me.OpenFileToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.OpenFileToolStripMenuItem.Text = "Open File"
        '
        'OpenFolderToolStripMenuItem
        '
        Me.OpenFolderToolStripMenuItem.Image = My.Resources.Resources.openfade
        Me.OpenFolderToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OpenFolderToolStripMenuItem.Name = "OpenFolderToolStripMenuItem"
        Me.OpenFolderToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.OpenFolderToolStripMenuItem.Text = "Open Folder"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(158, 6)
        '
        'ReloadToolStripMenuItem
        '
        Me.ReloadToolStripMenuItem.Enabled = False
        Me.ReloadToolStripMenuItem.Image = My.Resources.Resources.reload
        Me.ReloadToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ReloadToolStripMenuItem.Name = "ReloadToolStripMenuItem"
        Me.ReloadToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ReloadToolStripMenuItem.Text = "Reload Content"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(158, 6)
        '
        'BrowseLocationToolStripMenuItem
        '
        Me.BrowseLocationToolStripMenuItem.Enabled = False
        Me.BrowseLocationToolStripMenuItem.Image = My.Resources.Resources.browse
        Me.BrowseLocationToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BrowseLocationToolStripMenuItem.Name = "BrowseLocationToolStripMenuItem"
        Me.BrowseLocationToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.BrowseLocationToolStripMenuItem.Text = "Browse Location"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(158, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources.no2
        Me.ExitToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateVPKInstallerToolStripMenuItem, Me.ExtractVPKContentsToolStripMenuItem, Me.ToolStripSeparator8, Me.ExportLoaderModulesToolStripMenuItem, Me.ImportLoaderModulesToolStripMenuItem, Me.ToolStripSeparator10, Me.CheckForGameUpdatesToolStripMenuItem, Me.ToolStripSeparator12, Me.CompleteFilesScanToolStripMenuItem, Me.HashFilesCrc32ToolStripMenuItem, Me.ToolStripSeparator9, Me.FTPTransferToolStripMenuItem, Me.ToolStripSeparator15, Me.FindFilesFoldersToolStripMenuItem, Me.ToolStripSeparator17, Me.RenameToolStripMenuItem1, Me.ToolStripSeparator11, Me.AccessPremissionsToolStripMenuItem, Me.ToolStripSeparator16, Me.VPKsCompressionToolStripMenuItem, Me.ToolStripSeparator13, Me.VPKsAssociationToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Image = My.Resources.Resources.tools
        Me.ToolsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'CreateVPKInstallerToolStripMenuItem
        '
        Me.CreateVPKInstallerToolStripMenuItem.Enabled = False
        Me.CreateVPKInstallerToolStripMenuItem.Image = My.Resources.Resources.package
        Me.CreateVPKInstallerToolStripMenuItem.Name = "CreateVPKInstallerToolStripMenuItem"
        Me.CreateVPKInstallerToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CreateVPKInstallerToolStripMenuItem.Text = "Create VPK File"
        '
        'ExtractVPKContentsToolStripMenuItem
        '
        Me.ExtractVPKContentsToolStripMenuItem.Enabled = False
        Me.ExtractVPKContentsToolStripMenuItem.Image = My.Resources.Resources.extract_dir2
        Me.ExtractVPKContentsToolStripMenuItem.Name = "ExtractVPKContentsToolStripMenuItem"
        Me.ExtractVPKContentsToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ExtractVPKContentsToolStripMenuItem.Text = "Extract VPK Contents"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(232, 6)
        '
        'ExportLoaderModulesToolStripMenuItem
        '
        Me.ExportLoaderModulesToolStripMenuItem.Enabled = False
        Me.ExportLoaderModulesToolStripMenuItem.Image = My.Resources.Resources.r0up
        Me.ExportLoaderModulesToolStripMenuItem.Name = "ExportLoaderModulesToolStripMenuItem"
        Me.ExportLoaderModulesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ExportLoaderModulesToolStripMenuItem.Text = "Export Loader\Modules"
        '
        'ImportLoaderModulesToolStripMenuItem
        '
        Me.ImportLoaderModulesToolStripMenuItem.Enabled = False
        Me.ImportLoaderModulesToolStripMenuItem.Image = My.Resources.Resources.r0down
        Me.ImportLoaderModulesToolStripMenuItem.Name = "ImportLoaderModulesToolStripMenuItem"
        Me.ImportLoaderModulesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ImportLoaderModulesToolStripMenuItem.Text = "Import Loader\Modules"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(232, 6)
        '
        'CheckForGameUpdatesToolStripMenuItem
        '
        Me.CheckForGameUpdatesToolStripMenuItem.Enabled = False
        Me.CheckForGameUpdatesToolStripMenuItem.Image = My.Resources.Resources.recheck
        Me.CheckForGameUpdatesToolStripMenuItem.Name = "CheckForGameUpdatesToolStripMenuItem"
        Me.CheckForGameUpdatesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CheckForGameUpdatesToolStripMenuItem.Text = "Check for Game Updates"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(232, 6)
        '
        'CompleteFilesScanToolStripMenuItem
        '
        Me.CompleteFilesScanToolStripMenuItem.Enabled = False
        Me.CompleteFilesScanToolStripMenuItem.Image = My.Resources.Resources.searchbin
        Me.CompleteFilesScanToolStripMenuItem.Name = "CompleteFilesScanToolStripMenuItem"
        Me.CompleteFilesScanToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CompleteFilesScanToolStripMenuItem.Text = "Scan Files For Suspicion Codes"
        '
        'HashFilesCrc32ToolStripMenuItem
        '
        Me.HashFilesCrc32ToolStripMenuItem.Enabled = False
        Me.HashFilesCrc32ToolStripMenuItem.Image = My.Resources.Resources.hash
        Me.HashFilesCrc32ToolStripMenuItem.Name = "HashFilesCrc32ToolStripMenuItem"
        Me.HashFilesCrc32ToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.HashFilesCrc32ToolStripMenuItem.Text = "Hash Files Using CRC32"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(232, 6)
        '
        'FTPTransferToolStripMenuItem
        '
        Me.FTPTransferToolStripMenuItem.Enabled = False
        Me.FTPTransferToolStripMenuItem.Image = My.Resources.Resources.copy
        Me.FTPTransferToolStripMenuItem.Name = "FTPTransferToolStripMenuItem"
        Me.FTPTransferToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.FTPTransferToolStripMenuItem.Text = "Transfer Contents ( FTP )"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(232, 6)
        '
        'FindFilesFoldersToolStripMenuItem
        '
        Me.FindFilesFoldersToolStripMenuItem.Enabled = False
        Me.FindFilesFoldersToolStripMenuItem.Image = My.Resources.Resources.search
        Me.FindFilesFoldersToolStripMenuItem.Name = "FindFilesFoldersToolStripMenuItem"
        Me.FindFilesFoldersToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.FindFilesFoldersToolStripMenuItem.Text = "Find Specific Files\Folders"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(232, 6)
        '
        'RenameToolStripMenuItem1
        '
        Me.RenameToolStripMenuItem1.Enabled = False
        Me.RenameToolStripMenuItem1.Image = My.Resources.Resources.rename
        Me.RenameToolStripMenuItem1.Name = "RenameToolStripMenuItem1"
        Me.RenameToolStripMenuItem1.Size = New System.Drawing.Size(235, 22)
        Me.RenameToolStripMenuItem1.Text = "Rename Current VPK\Folder"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(232, 6)
        '
        'AccessPremissionsToolStripMenuItem
        '
        Me.AccessPremissionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisableSAFEToolStripMenuItem, Me.EnableUNSAFEToolStripMenuItem})
        Me.AccessPremissionsToolStripMenuItem.Enabled = False
        Me.AccessPremissionsToolStripMenuItem.Image = My.Resources.Resources.guard
        Me.AccessPremissionsToolStripMenuItem.Name = "AccessPremissionsToolStripMenuItem"
        Me.AccessPremissionsToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.AccessPremissionsToolStripMenuItem.Text = "Access Premissions"
        '
        'DisableSAFEToolStripMenuItem
        '
        Me.DisableSAFEToolStripMenuItem.Image = My.Resources.Resources.safe
        Me.DisableSAFEToolStripMenuItem.Name = "DisableSAFEToolStripMenuItem"
        Me.DisableSAFEToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DisableSAFEToolStripMenuItem.Text = "Disable ( SAFE )"
        '
        'EnableUNSAFEToolStripMenuItem
        '
        Me.EnableUNSAFEToolStripMenuItem.Image = My.Resources.Resources.unsafe
        Me.EnableUNSAFEToolStripMenuItem.Name = "EnableUNSAFEToolStripMenuItem"
        Me.EnableUNSAFEToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.EnableUNSAFEToolStripMenuItem.Text = "Enable ( UNSAFE )"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(232, 6)
        '
        'VPKsCompressionToolStripMenuItem
        '
        Me.VPKsCompressionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBoxCompression})
        Me.VPKsCompressionToolStripMenuItem.Enabled = False
        Me.VPKsCompressionToolStripMenuItem.Image = My.Resources.Resources.zip
        Me.VPKsCompressionToolStripMenuItem.Name = "VPKsCompressionToolStripMenuItem"
        Me.VPKsCompressionToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.VPKsCompressionToolStripMenuItem.Text = "VPKs Compression"
        '
        'ToolStripComboBoxCompression
        '
        Me.ToolStripComboBoxCompression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBoxCompression.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolStripComboBoxCompression.Items.AddRange(New Object() {"None", "Highest", "Default", "Lowest"})
        Me.ToolStripComboBoxCompression.Name = "ToolStripComboBoxCompression"
        Me.ToolStripComboBoxCompression.Size = New System.Drawing.Size(121, 23)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(232, 6)
        '
        'VPKsAssociationToolStripMenuItem
        '
        Me.VPKsAssociationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AssociateToolStripMenuItem, Me.UnAssociateToolStripMenuItem})
        Me.VPKsAssociationToolStripMenuItem.Image = My.Resources.Resources.vpkfile16
        Me.VPKsAssociationToolStripMenuItem.Name = "VPKsAssociationToolStripMenuItem"
        Me.VPKsAssociationToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.VPKsAssociationToolStripMenuItem.Text = "VPKs Association"
        '
        'AssociateToolStripMenuItem
        '
        Me.AssociateToolStripMenuItem.Image = My.Resources.Resources.ok
        Me.AssociateToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AssociateToolStripMenuItem.Name = "AssociateToolStripMenuItem"
        Me.AssociateToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AssociateToolStripMenuItem.Text = "Associate"
        '
        'UnAssociateToolStripMenuItem
        '
        Me.UnAssociateToolStripMenuItem.Image = My.Resources.Resources.no
        Me.UnAssociateToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UnAssociateToolStripMenuItem.Name = "UnAssociateToolStripMenuItem"
        Me.UnAssociateToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.UnAssociateToolStripMenuItem.Text = "Un-Associate"
        '
        'MiscToolStripMenuItem
        '
        Me.MiscToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowAppNameToolStripMenuItem, Me.ShowAppVersionToolStripMenuItem, Me.ShowAppRegionToolStripMenuItem, Me.ShowAppTypeToolStripMenuItem, Me.ShowAppPremissionsToolStripMenuItem, Me.ShowDumperVersionToolStripMenuItem, Me.BubbleIconStyleToolStripMenuItem, Me.AutoFontColorToolStripMenuItem, Me.ExpandAllFoldersToolStripMenuItem, Me.ToolStripSeparator3, Me.ShowConfirmationToolStripMenuItem, Me.StandardButtonsToolStripMenuItem, Me.ToolStripSeparator7, Me.SaveHashesToSFVFileToolStripMenuItem, Me.FullVPKInsteadOfInstallerToolStripMenuItem, Me.ScanAllFilesToolStripMenuItem, Me.ToolStripSeparator14, Me.FlatViewFilesFoldersToolStripMenuItem})
        Me.MiscToolStripMenuItem.Image = My.Resources.Resources.properties
        Me.MiscToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiscToolStripMenuItem.Name = "MiscToolStripMenuItem"
        Me.MiscToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.MiscToolStripMenuItem.Text = "Misc"
        '
        'ShowAppNameToolStripMenuItem
        '
        Me.ShowAppNameToolStripMenuItem.Checked = True
        Me.ShowAppNameToolStripMenuItem.CheckOnClick = True
        Me.ShowAppNameToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAppNameToolStripMenuItem.Image = CType(resources.GetObject("ShowAppNameToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowAppNameToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowAppNameToolStripMenuItem.Name = "ShowAppNameToolStripMenuItem"
        Me.ShowAppNameToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ShowAppNameToolStripMenuItem.Text = "Show App-Name"
        '
        'ShowAppVersionToolStripMenuItem
        '
        Me.ShowAppVersionToolStripMenuItem.Checked = True
        Me.ShowAppVersionToolStripMenuItem.CheckOnClick = True
        Me.ShowAppVersionToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAppVersionToolStripMenuItem.Image = CType(resources.GetObject("ShowAppVersionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowAppVersionToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowAppVersionToolStripMenuItem.Name = "ShowAppVersionToolStripMenuItem"
        Me.ShowAppVersionToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ShowAppVersionToolStripMenuItem.Text = "Show App-Version"
        '
        'ShowAppRegionToolStripMenuItem
        '
        Me.ShowAppRegionToolStripMenuItem.Checked = True
        Me.ShowAppRegionToolStripMenuItem.CheckOnClick = True
        Me.ShowAppRegionToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAppRegionToolStripMenuItem.Image = CType(resources.GetObject("ShowAppRegionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowAppRegionToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowAppRegionToolStripMenuItem.Name = "ShowAppRegionToolStripMenuItem"
        Me.ShowAppRegionToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ShowAppRegionToolStripMenuItem.Text = "Show App-Region"
        '
        'ShowAppTypeToolStripMenuItem
        '
        Me.ShowAppTypeToolStripMenuItem.Checked = True
        Me.ShowAppTypeToolStripMenuItem.CheckOnClick = True
        Me.ShowAppTypeToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAppTypeToolStripMenuItem.Image = CType(resources.GetObject("ShowAppTypeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowAppTypeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowAppTypeToolStripMenuItem.Name = "ShowAppTypeToolStripMenuItem"
        Me.ShowAppTypeToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ShowAppTypeToolStripMenuItem.Text = "Show App-Type"
        '
        'ShowAppPremissionsToolStripMenuItem
        '
        Me.ShowAppPremissionsToolStripMenuItem.Checked = True
        Me.ShowAppPremissionsToolStripMenuItem.CheckOnClick = True
        Me.ShowAppPremissionsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAppPremissionsToolStripMenuItem.Image = CType(resources.GetObject("ShowAppPremissionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowAppPremissionsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowAppPremissionsToolStripMenuItem.Name = "ShowAppPremissionsToolStripMenuItem"
        Me.ShowAppPremissionsToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ShowAppPremissionsToolStripMenuItem.Text = "Show App-Premissions"
        '
        'ShowDumperVersionToolStripMenuItem
        '
        Me.ShowDumperVersionToolStripMenuItem.Checked = True
        Me.ShowDumperVersionToolStripMenuItem.CheckOnClick = True
        Me.ShowDumperVersionToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowDumperVersionToolStripMenuItem.Image = CType(resources.GetObject("ShowDumperVersionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowDumperVersionToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowDumperVersionToolStripMenuItem.Name = "ShowDumperVersionToolStripMenuItem"
        Me.ShowDumperVersionToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ShowDumperVersionToolStripMenuItem.Text = "Show Dumper-Version"
        '
        'BubbleIconStyleToolStripMenuItem
        '
        Me.BubbleIconStyleToolStripMenuItem.Checked = True
        Me.BubbleIconStyleToolStripMenuItem.CheckOnClick = True
        Me.BubbleIconStyleToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BubbleIconStyleToolStripMenuItem.Image = CType(resources.GetObject("BubbleIconStyleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BubbleIconStyleToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BubbleIconStyleToolStripMenuItem.Name = "BubbleIconStyleToolStripMenuItem"
        Me.BubbleIconStyleToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.BubbleIconStyleToolStripMenuItem.Text = "Bubble Icon Style"
        '
        'AutoFontColorToolStripMenuItem
        '
        Me.AutoFontColorToolStripMenuItem.CheckOnClick = True
        Me.AutoFontColorToolStripMenuItem.Image = My.Resources.Resources.tick
        Me.AutoFontColorToolStripMenuItem.Name = "AutoFontColorToolStripMenuItem"
        Me.AutoFontColorToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.AutoFontColorToolStripMenuItem.Text = "Auto Font Color"
        '
        'ExpandAllFoldersToolStripMenuItem
        '
        Me.ExpandAllFoldersToolStripMenuItem.CheckOnClick = True
        Me.ExpandAllFoldersToolStripMenuItem.Image = My.Resources.Resources.folders_explorer
        Me.ExpandAllFoldersToolStripMenuItem.Name = "ExpandAllFoldersToolStripMenuItem"
        Me.ExpandAllFoldersToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ExpandAllFoldersToolStripMenuItem.Text = "Expand All-Folders"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(331, 6)
        '
        'ShowConfirmationToolStripMenuItem
        '
        Me.ShowConfirmationToolStripMenuItem.Checked = True
        Me.ShowConfirmationToolStripMenuItem.CheckOnClick = True
        Me.ShowConfirmationToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowConfirmationToolStripMenuItem.Image = CType(resources.GetObject("ShowConfirmationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowConfirmationToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowConfirmationToolStripMenuItem.Name = "ShowConfirmationToolStripMenuItem"
        Me.ShowConfirmationToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ShowConfirmationToolStripMenuItem.Text = "Display Confirmation"
        '
        'StandardButtonsToolStripMenuItem
        '
        Me.StandardButtonsToolStripMenuItem.Checked = True
        Me.StandardButtonsToolStripMenuItem.CheckOnClick = True
        Me.StandardButtonsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StandardButtonsToolStripMenuItem.Image = My.Resources.Resources.tick
        Me.StandardButtonsToolStripMenuItem.Name = "StandardButtonsToolStripMenuItem"
        Me.StandardButtonsToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.StandardButtonsToolStripMenuItem.Text = "Display Standard Buttons"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(331, 6)
        '
        'SaveHashesToSFVFileToolStripMenuItem
        '
        Me.SaveHashesToSFVFileToolStripMenuItem.CheckOnClick = True
        Me.SaveHashesToSFVFileToolStripMenuItem.Image = My.Resources.Resources.tick
        Me.SaveHashesToSFVFileToolStripMenuItem.Name = "SaveHashesToSFVFileToolStripMenuItem"
        Me.SaveHashesToSFVFileToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.SaveHashesToSFVFileToolStripMenuItem.Text = "Auto Save Hashes to SFV file"
        '
        'FullVPKInsteadOfInstallerToolStripMenuItem
        '
        Me.FullVPKInsteadOfInstallerToolStripMenuItem.CheckOnClick = True
        Me.FullVPKInsteadOfInstallerToolStripMenuItem.Image = My.Resources.Resources.tick
        Me.FullVPKInsteadOfInstallerToolStripMenuItem.Name = "FullVPKInsteadOfInstallerToolStripMenuItem"
        Me.FullVPKInsteadOfInstallerToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.FullVPKInsteadOfInstallerToolStripMenuItem.Text = "Generate Full VPK Instead of Installer"
        '
        'ScanAllFilesToolStripMenuItem
        '
        Me.ScanAllFilesToolStripMenuItem.CheckOnClick = True
        Me.ScanAllFilesToolStripMenuItem.Image = My.Resources.Resources.tick
        Me.ScanAllFilesToolStripMenuItem.Name = "ScanAllFilesToolStripMenuItem"
        Me.ScanAllFilesToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ScanAllFilesToolStripMenuItem.Text = "Scan All Files Instead of EBOOT\SELF\SUPRX\LUA"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(331, 6)
        '
        'FlatViewFilesFoldersToolStripMenuItem
        '
        Me.FlatViewFilesFoldersToolStripMenuItem.CheckOnClick = True
        Me.FlatViewFilesFoldersToolStripMenuItem.Image = My.Resources.Resources.tick
        Me.FlatViewFilesFoldersToolStripMenuItem.Name = "FlatViewFilesFoldersToolStripMenuItem"
        Me.FlatViewFilesFoldersToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.FlatViewFilesFoldersToolStripMenuItem.Text = "Flat View Contents"
        '
        'FTPToolStripMenuItem
        '
        Me.FTPToolStripMenuItem.Enabled = False
        Me.FTPToolStripMenuItem.Image = My.Resources.Resources.copy
        Me.FTPToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FTPToolStripMenuItem.Name = "FTPToolStripMenuItem"
        Me.FTPToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.FTPToolStripMenuItem.Text = "FTP"
        Me.FTPToolStripMenuItem.Visible = False
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Enabled = False
        Me.FindToolStripMenuItem.Image = My.Resources.Resources.search
        Me.FindToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.FindToolStripMenuItem.Text = "Find"
        Me.FindToolStripMenuItem.Visible = False
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Enabled = False
        Me.RenameToolStripMenuItem.Image = My.Resources.Resources.rename
        Me.RenameToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.RenameToolStripMenuItem.Text = "Rename"
        Me.RenameToolStripMenuItem.Visible = False
        '
        'InfosToolStripMenuItem
        '
        Me.InfosToolStripMenuItem.Enabled = False
        Me.InfosToolStripMenuItem.Image = My.Resources.Resources.text_0
        Me.InfosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InfosToolStripMenuItem.Name = "InfosToolStripMenuItem"
        Me.InfosToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.InfosToolStripMenuItem.Text = "Infos"
        Me.InfosToolStripMenuItem.Visible = False
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReadmeToolStripMenuItem, Me.HomepageToolStripMenuItem, Me.DonateToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Image = My.Resources.Resources.help
        Me.HelpToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ReadmeToolStripMenuItem
        '
        Me.ReadmeToolStripMenuItem.Image = My.Resources.Resources.sfoImg
        Me.ReadmeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ReadmeToolStripMenuItem.Name = "ReadmeToolStripMenuItem"
        Me.ReadmeToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ReadmeToolStripMenuItem.Text = "Readme"
        '
        'HomepageToolStripMenuItem
        '
        Me.HomepageToolStripMenuItem.Image = My.Resources.Resources.house
        Me.HomepageToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HomepageToolStripMenuItem.Name = "HomepageToolStripMenuItem"
        Me.HomepageToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.HomepageToolStripMenuItem.Text = "Homepage"
        '
        'DonateToolStripMenuItem
        '
        Me.DonateToolStripMenuItem.Image = My.Resources.Resources.money_dollar
        Me.DonateToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
        Me.DonateToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.DonateToolStripMenuItem.Text = "Donate"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = My.Resources.Resources.vpkfile16
        Me.AboutToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.AllowDrop = True
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.SplitContainer1.Location = New System.Drawing.Point(12, 252)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AllowDrop = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeViewDirs)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AllowDrop = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelLoading)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ListViewFiles)
        Me.SplitContainer1.Size = New System.Drawing.Size(524, 233)
        Me.SplitContainer1.SplitterDistance = 165
        Me.SplitContainer1.TabIndex = 43
        '
        'TreeViewDirs
        '
        Me.TreeViewDirs.AllowDrop = True
        Me.TreeViewDirs.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TreeViewDirs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewDirs.ForeColor = System.Drawing.Color.Black
        Me.TreeViewDirs.FullRowSelect = True
        Me.TreeViewDirs.HideSelection = False
        Me.TreeViewDirs.HotTracking = True
        Me.TreeViewDirs.ImageIndex = 0
        Me.TreeViewDirs.ImageList = Me.ImageListIcons
        Me.TreeViewDirs.Indent = 19
        Me.TreeViewDirs.ItemHeight = 16
        Me.TreeViewDirs.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewDirs.Name = "TreeViewDirs"
        Me.TreeViewDirs.PathSeparator = "/"
        Me.TreeViewDirs.SelectedImageIndex = 0
        Me.TreeViewDirs.ShowLines = False
        Me.TreeViewDirs.ShowRootLines = False
        Me.TreeViewDirs.Size = New System.Drawing.Size(165, 233)
        Me.TreeViewDirs.TabIndex = 0
        '
        'LabelLoading
        '
        Me.LabelLoading.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelLoading.BackColor = System.Drawing.Color.White
        Me.LabelLoading.Location = New System.Drawing.Point(110, 86)
        Me.LabelLoading.Name = "LabelLoading"
        Me.LabelLoading.Size = New System.Drawing.Size(142, 56)
        Me.LabelLoading.TabIndex = 1
        Me.LabelLoading.Text = "Loading..."
        Me.LabelLoading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelLoading.Visible = False
        '
        'ListViewFiles
        '
        Me.ListViewFiles.AllowDrop = True
        Me.ListViewFiles.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ListViewFiles.BackgroundImage = CType(resources.GetObject("ListViewFiles.BackgroundImage"), System.Drawing.Image)
        Me.ListViewFiles.BackgroundImageTiled = True
        Me.ListViewFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnFiles, Me.ColumnSize})
        Me.ListViewFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewFiles.ForeColor = System.Drawing.Color.Black
        Me.ListViewFiles.FullRowSelect = True
        Me.ListViewFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewFiles.HideSelection = False
        Me.ListViewFiles.LabelWrap = False
        Me.ListViewFiles.LargeImageList = Me.ImageListIcons
        Me.ListViewFiles.Location = New System.Drawing.Point(0, 0)
        Me.ListViewFiles.Name = "ListViewFiles"
        Me.ListViewFiles.Size = New System.Drawing.Size(355, 233)
        Me.ListViewFiles.SmallImageList = Me.ImageListIcons
        Me.ListViewFiles.TabIndex = 55
        Me.ListViewFiles.UseCompatibleStateImageBehavior = False
        Me.ListViewFiles.View = System.Windows.Forms.View.Details
        '
        'ColumnFiles
        '
        Me.ColumnFiles.Text = "Files"
        Me.ColumnFiles.Width = 222
        '
        'ColumnSize
        '
        Me.ColumnSize.Text = "Size"
        Me.ColumnSize.Width = 90
        '
        'ButtonDetail
        '
        Me.ButtonDetail.Enabled = False
        Me.ButtonDetail.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonDetail.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonDetail.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonDetail.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonDetail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDetail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ButtonDetail.Location = New System.Drawing.Point(12, 34)
        Me.ButtonDetail.Name = "ButtonDetail"
        Me.ButtonDetail.Size = New System.Drawing.Size(165, 212)
        Me.ButtonDetail.TabIndex = 63
        Me.ButtonDetail.Text = "VPKViewer (c) QUABETOR 2016"
        Me.ButtonDetail.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ButtonDetail.UseVisualStyleBackColor = True
        '
        'ButtonOpenFile
        '
        Me.ButtonOpenFile.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonOpenFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonOpenFile.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonOpenFile.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonOpenFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOpenFile.Image = My.Resources.Resources.vpkfile16OpenFade
        Me.ButtonOpenFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOpenFile.Location = New System.Drawing.Point(12, 34)
        Me.ButtonOpenFile.Name = "ButtonOpenFile"
        Me.ButtonOpenFile.Size = New System.Drawing.Size(78, 23)
        Me.ButtonOpenFile.TabIndex = 54
        Me.ButtonOpenFile.Text = "File"
        Me.ButtonOpenFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonOpenFile, "Open File")
        Me.ButtonOpenFile.UseVisualStyleBackColor = True
        Me.ButtonOpenFile.Visible = False
        '
        'ButtonOpenFolder
        '
        Me.ButtonOpenFolder.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonOpenFolder.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonOpenFolder.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonOpenFolder.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonOpenFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOpenFolder.Image = My.Resources.Resources.openfade
        Me.ButtonOpenFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOpenFolder.Location = New System.Drawing.Point(12, 63)
        Me.ButtonOpenFolder.Name = "ButtonOpenFolder"
        Me.ButtonOpenFolder.Size = New System.Drawing.Size(78, 23)
        Me.ButtonOpenFolder.TabIndex = 55
        Me.ButtonOpenFolder.Text = "Folder"
        Me.ButtonOpenFolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonOpenFolder, "Open Folder")
        Me.ButtonOpenFolder.UseVisualStyleBackColor = True
        Me.ButtonOpenFolder.Visible = False
        '
        'ButtonReload
        '
        Me.ButtonReload.Enabled = False
        Me.ButtonReload.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonReload.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonReload.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonReload.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonReload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonReload.Image = My.Resources.Resources.reload
        Me.ButtonReload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonReload.Location = New System.Drawing.Point(12, 92)
        Me.ButtonReload.Name = "ButtonReload"
        Me.ButtonReload.Size = New System.Drawing.Size(78, 23)
        Me.ButtonReload.TabIndex = 56
        Me.ButtonReload.Text = "Reload"
        Me.ButtonReload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonReload, "Reload Contents")
        Me.ButtonReload.UseVisualStyleBackColor = True
        Me.ButtonReload.Visible = False
        '
        'ButtonBrowse
        '
        Me.ButtonBrowse.Enabled = False
        Me.ButtonBrowse.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonBrowse.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonBrowse.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonBrowse.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBrowse.Image = My.Resources.Resources.folderImg
        Me.ButtonBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonBrowse.Location = New System.Drawing.Point(12, 121)
        Me.ButtonBrowse.Name = "ButtonBrowse"
        Me.ButtonBrowse.Size = New System.Drawing.Size(78, 23)
        Me.ButtonBrowse.TabIndex = 60
        Me.ButtonBrowse.Text = "Browse"
        Me.ButtonBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonBrowse, "Browse Location")
        Me.ButtonBrowse.UseVisualStyleBackColor = True
        Me.ButtonBrowse.Visible = False
        '
        'ButtonHashFiles
        '
        Me.ButtonHashFiles.Enabled = False
        Me.ButtonHashFiles.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonHashFiles.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonHashFiles.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonHashFiles.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonHashFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHashFiles.Image = My.Resources.Resources.hash
        Me.ButtonHashFiles.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHashFiles.Location = New System.Drawing.Point(96, 179)
        Me.ButtonHashFiles.Name = "ButtonHashFiles"
        Me.ButtonHashFiles.Size = New System.Drawing.Size(81, 23)
        Me.ButtonHashFiles.TabIndex = 64
        Me.ButtonHashFiles.Text = "Hash"
        Me.ButtonHashFiles.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonHashFiles, "Complete Hash Files")
        Me.ButtonHashFiles.UseVisualStyleBackColor = True
        Me.ButtonHashFiles.Visible = False
        '
        'ButtonShowLogs
        '
        Me.ButtonShowLogs.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonShowLogs.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonShowLogs.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonShowLogs.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonShowLogs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonShowLogs.Image = My.Resources.Resources.infos0
        Me.ButtonShowLogs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonShowLogs.Location = New System.Drawing.Point(12, 208)
        Me.ButtonShowLogs.Name = "ButtonShowLogs"
        Me.ButtonShowLogs.Size = New System.Drawing.Size(78, 38)
        Me.ButtonShowLogs.TabIndex = 65
        Me.ButtonShowLogs.Text = "Logs"
        Me.ButtonShowLogs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonShowLogs, "Show Logs")
        Me.ButtonShowLogs.UseVisualStyleBackColor = True
        Me.ButtonShowLogs.Visible = False
        '
        'ButtonInfos
        '
        Me.ButtonInfos.Enabled = False
        Me.ButtonInfos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ButtonInfos.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ButtonInfos.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonInfos.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonInfos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonInfos.Image = My.Resources.Resources.appcheck
        Me.ButtonInfos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonInfos.Location = New System.Drawing.Point(96, 208)
        Me.ButtonInfos.Name = "ButtonInfos"
        Me.ButtonInfos.Size = New System.Drawing.Size(81, 38)
        Me.ButtonInfos.TabIndex = 66
        Me.ButtonInfos.Text = "Details"
        Me.ButtonInfos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipInfos.SetToolTip(Me.ButtonInfos, "Show Details")
        Me.ButtonInfos.UseVisualStyleBackColor = True
        Me.ButtonInfos.Visible = False
        '
        'ContextMenuStripMenus
        '
        Me.ContextMenuStripMenus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtractToolStripMenuItem, Me.BrowseToolStripMenuItem, Me.ToolStripSeparator1, Me.ReplaceToolStripMenuItem, Me.ToolStripSeparator2, Me.DeleteToolStripMenuItem})
        Me.ContextMenuStripMenus.Name = "ContextMenuStripMenus"
        Me.ContextMenuStripMenus.Size = New System.Drawing.Size(116, 104)
        '
        'ExtractToolStripMenuItem
        '
        Me.ExtractToolStripMenuItem.Image = My.Resources.Resources.extract_dir2
        Me.ExtractToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExtractToolStripMenuItem.Name = "ExtractToolStripMenuItem"
        Me.ExtractToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.ExtractToolStripMenuItem.Text = "Extract"
        '
        'BrowseToolStripMenuItem
        '
        Me.BrowseToolStripMenuItem.Enabled = False
        Me.BrowseToolStripMenuItem.Image = My.Resources.Resources.openfade
        Me.BrowseToolStripMenuItem.Name = "BrowseToolStripMenuItem"
        Me.BrowseToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.BrowseToolStripMenuItem.Text = "Browse"
        Me.BrowseToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(112, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Image = My.Resources.Resources.export_1
        Me.ReplaceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        Me.ReplaceToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(112, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.del
        Me.DeleteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        Me.DeleteToolStripMenuItem.Visible = False
        '
        'FrameBoxImage
        '
        Me.FrameBoxImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameBoxImage.BackColor = System.Drawing.Color.White
        Me.FrameBoxImage.BackgroundImage = My.Resources.Resources.bg0
        Me.FrameBoxImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FrameBoxImage.BubbleStyleIcon = True
        Me.FrameBoxImage.DrawIconFrame = True
        Me.FrameBoxImage.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameBoxImage.FontColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FrameBoxImage.FontColorOutline = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FrameBoxImage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FrameBoxImage.Frame = My.Resources.Resources.frame1
        Me.FrameBoxImage.Icon = My.Resources.Resources.ico
        Me.FrameBoxImage.IconFrame = My.Resources.Resources.iconframevita
        Me.FrameBoxImage.Image = Nothing
        Me.FrameBoxImage.Location = New System.Drawing.Point(182, 34)
        Me.FrameBoxImage.Name = "FrameBoxImage"
        Me.FrameBoxImage.Opacity = 95
        Me.FrameBoxImage.Outline = True
        Me.FrameBoxImage.RandomeFontColor = False
        Me.FrameBoxImage.Size = New System.Drawing.Size(354, 212)
        Me.FrameBoxImage.TabIndex = 2
        Me.FrameBoxImage.TextBottomLeft = ""
        Me.FrameBoxImage.TextBottomRight = ""
        Me.FrameBoxImage.TextCenter = ""
        Me.FrameBoxImage.TextTopLeft = ""
        Me.FrameBoxImage.TextTopRight = ""
        Me.FrameBoxImage.Warning = ""
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(548, 515)
        Me.Controls.Add(Me.ButtonDetail)
        Me.Controls.Add(Me.ButtonInfos)
        Me.Controls.Add(Me.ButtonShowLogs)
        Me.Controls.Add(Me.ButtonHashFiles)
        Me.Controls.Add(Me.ButtonBrowse)
        Me.Controls.Add(Me.ButtonReload)
        Me.Controls.Add(Me.ButtonOpenFolder)
        Me.Controls.Add(Me.ButtonOpenFile)
        Me.Controls.Add(Me.ButtonCompleteScan)
        Me.Controls.Add(Me.ButtonEnablePre)
        Me.Controls.Add(Me.FrameBoxImage)
        Me.Controls.Add(Me.ButtonDisablePre)
        Me.Controls.Add(Me.ButtonCreate)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.StatusStripDetails)
        Me.Controls.Add(Me.ButtonCheck4Updates)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ButtonImport)
        Me.Controls.Add(Me.MenuStripTool)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStripTool
        Me.MinimumSize = New System.Drawing.Size(564, 554)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VPKViewer"
        Me.StatusStripDetails.ResumeLayout(False)
        Me.StatusStripDetails.PerformLayout()
        Me.MenuStripTool.ResumeLayout(False)
        Me.MenuStripTool.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStripMenus.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
