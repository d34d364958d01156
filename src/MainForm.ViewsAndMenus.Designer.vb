Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ImageListIcons As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeViewDirs As System.Windows.Forms.TreeView
    Friend WithEvents LabelLoading As System.Windows.Forms.Label
    Friend WithEvents ListViewFiles As System.Windows.Forms.ListView
    Friend WithEvents ColumnFiles As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusStripDetails As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabelStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BackgroundWorkerLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorkerUpdateChecker As System.ComponentModel.BackgroundWorker
    Friend WithEvents FrameBoxImage As Frame.FrameBox
    Friend WithEvents MenuStripTool As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrowseLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiscToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateVPKInstallerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportLoaderModulesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportLoaderModulesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForGameUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccessPremissionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableSAFEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableUNSAFEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VPKsAssociationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssociateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnAssociateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAppNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAppVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAppRegionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAppTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAppPremissionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDumperVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BubbleIconStyleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoFontColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadmeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
