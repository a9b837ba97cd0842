Partial Class frmMain
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents lblTrialInfo As System.Windows.Forms.Label
	Friend WithEvents checkboxRecurseRename As System.Windows.Forms.CheckBox
	Friend WithEvents checkboxRecurseCatalog As System.Windows.Forms.CheckBox
	Friend WithEvents menuHelpBar1 As System.Windows.Forms.MenuItem
	Friend WithEvents menuFileBar1 As System.Windows.Forms.MenuItem
	Friend WithEvents openfiledialogOpenUndo As System.Windows.Forms.OpenFileDialog
	Friend WithEvents menuFileOpenUndo As System.Windows.Forms.MenuItem
	Friend WithEvents menuToolsRenaming As System.Windows.Forms.MenuItem
	Friend WithEvents labelElapsedRenameTime As System.Windows.Forms.Label
	Friend WithEvents labelElapsedRenameTimeActual As System.Windows.Forms.Label
	Friend WithEvents labelElapsedCatalogTimeActual As System.Windows.Forms.Label
	Friend WithEvents labelElapsedCatalogTime As System.Windows.Forms.Label
	Friend WithEvents listboxLog As System.Windows.Forms.ListBox
	Friend WithEvents textboxSourceCatalogDirectory As System.Windows.Forms.TextBox
	Friend WithEvents textboxSourceRenameDirectory As System.Windows.Forms.TextBox
	Friend WithEvents progressTotalCatalog As System.Windows.Forms.ProgressBar
	Friend WithEvents buttonCatalog As System.Windows.Forms.Button
	Friend WithEvents buttonRename As System.Windows.Forms.Button
	Friend WithEvents labelNumberSongsToAdd As System.Windows.Forms.Label
	Friend WithEvents labelCurrentSongNumberCatalog As System.Windows.Forms.Label
	Friend WithEvents labelAdded As System.Windows.Forms.Label
	Friend WithEvents labelNumberSongsToAddActual As System.Windows.Forms.Label
	Friend WithEvents labelCurrentSongNumberCatalogActual As System.Windows.Forms.Label
	Friend WithEvents labelAddedActual As System.Windows.Forms.Label
	Friend WithEvents labelCurrentFilenameCatalog As System.Windows.Forms.Label
	Friend WithEvents labelCurrentFilenameCatalogActual As System.Windows.Forms.Label
	Friend WithEvents groupStatisticsCatalog As System.Windows.Forms.GroupBox
	Friend WithEvents labelNumberSongsToRename As System.Windows.Forms.Label
	Friend WithEvents labelCurrentSongNumberRename As System.Windows.Forms.Label
	Friend WithEvents menuHelpReportBug As System.Windows.Forms.MenuItem
	Friend WithEvents labelNumberSongsToRenameActual As System.Windows.Forms.Label
	Friend WithEvents labelCurrentFilenameRename As System.Windows.Forms.Label
	Friend WithEvents progressTotalRename As System.Windows.Forms.ProgressBar
	Friend WithEvents groupStatisticsRename As System.Windows.Forms.GroupBox
	Friend WithEvents buttonSourceDirectoryCatalog As System.Windows.Forms.Button
	Friend WithEvents labelSourceDirectoryCatalog As System.Windows.Forms.Label
	Friend WithEvents groupSourceDirectoryCatalog As System.Windows.Forms.GroupBox
	Friend WithEvents labelSourceDirectoryRename As System.Windows.Forms.Label
	Friend WithEvents buttonSourceDirectoryRename As System.Windows.Forms.Button
	Friend WithEvents groupSourceDirectoryRename As System.Windows.Forms.GroupBox
	Friend WithEvents tabLogSummary As System.Windows.Forms.TabPage
	Friend WithEvents labelCurrentFilenameActual As System.Windows.Forms.Label
	Friend WithEvents labelRenamedActual As System.Windows.Forms.Label
	Friend WithEvents labelAddedID3Actual As System.Windows.Forms.Label
	Friend WithEvents labelCurrentSongNumberActual As System.Windows.Forms.Label
	Friend WithEvents labelRenamed As System.Windows.Forms.Label
	Friend WithEvents labelAddedID3 As System.Windows.Forms.Label
	Friend WithEvents menuHelpProvideSuggestion As System.Windows.Forms.MenuItem
	Friend WithEvents menuHelpAbout As System.Windows.Forms.MenuItem
	Friend WithEvents menuHelp As System.Windows.Forms.MenuItem
	Friend WithEvents menuToolsOptions As System.Windows.Forms.MenuItem
	Friend WithEvents menuTools As System.Windows.Forms.MenuItem
	Friend WithEvents menuFileExit As System.Windows.Forms.MenuItem
	Friend WithEvents menuFile As System.Windows.Forms.MenuItem
	Friend WithEvents menuMain As System.Windows.Forms.MainMenu
	Friend WithEvents tabMP3Catalog As System.Windows.Forms.TabPage
	Friend WithEvents tabMP3Rename As System.Windows.Forms.TabPage
	Friend WithEvents tabControl As System.Windows.Forms.TabControl
	Friend WithEvents savefiledialogLog As System.Windows.Forms.SaveFileDialog
	Friend WithEvents menuFileSaveLog As System.Windows.Forms.MenuItem

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
		Me.tabControl = New System.Windows.Forms.TabControl()
		Me.tabMP3Rename = New System.Windows.Forms.TabPage()
		Me.buttonRename = New System.Windows.Forms.Button()
		Me.groupStatisticsRename = New System.Windows.Forms.GroupBox()
		Me.labelElapsedRenameTimeActual = New System.Windows.Forms.Label()
		Me.labelElapsedRenameTime = New System.Windows.Forms.Label()
		Me.labelCurrentFilenameActual = New System.Windows.Forms.Label()
		Me.labelCurrentFilenameRename = New System.Windows.Forms.Label()
		Me.progressTotalRename = New System.Windows.Forms.ProgressBar()
		Me.labelRenamedActual = New System.Windows.Forms.Label()
		Me.labelAddedID3Actual = New System.Windows.Forms.Label()
		Me.labelCurrentSongNumberActual = New System.Windows.Forms.Label()
		Me.labelNumberSongsToRenameActual = New System.Windows.Forms.Label()
		Me.labelRenamed = New System.Windows.Forms.Label()
		Me.labelAddedID3 = New System.Windows.Forms.Label()
		Me.labelCurrentSongNumberRename = New System.Windows.Forms.Label()
		Me.labelNumberSongsToRename = New System.Windows.Forms.Label()
		Me.groupSourceDirectoryRename = New System.Windows.Forms.GroupBox()
		Me.checkboxRecurseRename = New System.Windows.Forms.CheckBox()
		Me.buttonSourceDirectoryRename = New System.Windows.Forms.Button()
		Me.textboxSourceRenameDirectory = New System.Windows.Forms.TextBox()
		Me.labelSourceDirectoryRename = New System.Windows.Forms.Label()
		Me.tabMP3Catalog = New System.Windows.Forms.TabPage()
		Me.buttonCatalog = New System.Windows.Forms.Button()
		Me.groupStatisticsCatalog = New System.Windows.Forms.GroupBox()
		Me.labelElapsedCatalogTimeActual = New System.Windows.Forms.Label()
		Me.labelElapsedCatalogTime = New System.Windows.Forms.Label()
		Me.labelCurrentFilenameCatalogActual = New System.Windows.Forms.Label()
		Me.labelCurrentFilenameCatalog = New System.Windows.Forms.Label()
		Me.progressTotalCatalog = New System.Windows.Forms.ProgressBar()
		Me.labelAddedActual = New System.Windows.Forms.Label()
		Me.labelCurrentSongNumberCatalogActual = New System.Windows.Forms.Label()
		Me.labelNumberSongsToAddActual = New System.Windows.Forms.Label()
		Me.labelAdded = New System.Windows.Forms.Label()
		Me.labelCurrentSongNumberCatalog = New System.Windows.Forms.Label()
		Me.labelNumberSongsToAdd = New System.Windows.Forms.Label()
		Me.groupSourceDirectoryCatalog = New System.Windows.Forms.GroupBox()
		Me.checkboxRecurseCatalog = New System.Windows.Forms.CheckBox()
		Me.buttonSourceDirectoryCatalog = New System.Windows.Forms.Button()
		Me.textboxSourceCatalogDirectory = New System.Windows.Forms.TextBox()
		Me.labelSourceDirectoryCatalog = New System.Windows.Forms.Label()
		Me.tabLogSummary = New System.Windows.Forms.TabPage()
		Me.listboxLog = New System.Windows.Forms.ListBox()
		Me.menuMain = New System.Windows.Forms.MainMenu()
		Me.menuFile = New System.Windows.Forms.MenuItem()
		Me.menuFileOpenUndo = New System.Windows.Forms.MenuItem()
		Me.menuFileSaveLog = New System.Windows.Forms.MenuItem()
		Me.menuFileBar1 = New System.Windows.Forms.MenuItem()
		Me.menuFileExit = New System.Windows.Forms.MenuItem()
		Me.menuTools = New System.Windows.Forms.MenuItem()
		Me.menuToolsRenaming = New System.Windows.Forms.MenuItem()
		Me.menuToolsOptions = New System.Windows.Forms.MenuItem()
		Me.menuHelp = New System.Windows.Forms.MenuItem()
		Me.menuHelpReportBug = New System.Windows.Forms.MenuItem()
		Me.menuHelpProvideSuggestion = New System.Windows.Forms.MenuItem()
		Me.menuHelpBar1 = New System.Windows.Forms.MenuItem()
		Me.menuHelpAbout = New System.Windows.Forms.MenuItem()
		Me.openfiledialogOpenUndo = New System.Windows.Forms.OpenFileDialog()
		Me.savefiledialogLog = New System.Windows.Forms.SaveFileDialog()
		Me.lblTrialInfo = New System.Windows.Forms.Label()
		Me.tabControl.SuspendLayout()
		Me.tabMP3Rename.SuspendLayout()
		Me.groupStatisticsRename.SuspendLayout()
		Me.groupSourceDirectoryRename.SuspendLayout()
		Me.tabMP3Catalog.SuspendLayout()
		Me.groupStatisticsCatalog.SuspendLayout()
		Me.groupSourceDirectoryCatalog.SuspendLayout()
		Me.tabLogSummary.SuspendLayout()
		Me.SuspendLayout()
		'
		'tabControl
		'
		Me.tabControl.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabMP3Rename, Me.tabMP3Catalog, Me.tabLogSummary})
		Me.tabControl.HotTrack = True
		Me.tabControl.Location = New System.Drawing.Point(8, 8)
		Me.tabControl.Name = "tabControl"
		Me.tabControl.SelectedIndex = 0
		Me.tabControl.Size = New System.Drawing.Size(544, 328)
		Me.tabControl.TabIndex = 0
		'
		'tabMP3Rename
		'
		Me.tabMP3Rename.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonRename, Me.groupStatisticsRename, Me.groupSourceDirectoryRename})
		Me.tabMP3Rename.Location = New System.Drawing.Point(4, 22)
		Me.tabMP3Rename.Name = "tabMP3Rename"
		Me.tabMP3Rename.Size = New System.Drawing.Size(536, 302)
		Me.tabMP3Rename.TabIndex = 0
		Me.tabMP3Rename.Text = "MP3 Rename"
		'
		'buttonRename
		'
		Me.buttonRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.buttonRename.Location = New System.Drawing.Point(184, 248)
		Me.buttonRename.Name = "buttonRename"
		Me.buttonRename.Size = New System.Drawing.Size(175, 40)
		Me.buttonRename.TabIndex = 4
		Me.buttonRename.Text = "RENAME!"
		'
		'groupStatisticsRename
		'
		Me.groupStatisticsRename.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelElapsedRenameTimeActual, Me.labelElapsedRenameTime, Me.labelCurrentFilenameActual, Me.labelCurrentFilenameRename, Me.progressTotalRename, Me.labelRenamedActual, Me.labelAddedID3Actual, Me.labelCurrentSongNumberActual, Me.labelNumberSongsToRenameActual, Me.labelRenamed, Me.labelAddedID3, Me.labelCurrentSongNumberRename, Me.labelNumberSongsToRename})
		Me.groupStatisticsRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.groupStatisticsRename.Location = New System.Drawing.Point(8, 96)
		Me.groupStatisticsRename.Name = "groupStatisticsRename"
		Me.groupStatisticsRename.Size = New System.Drawing.Size(520, 144)
		Me.groupStatisticsRename.TabIndex = 3
		Me.groupStatisticsRename.TabStop = False
		Me.groupStatisticsRename.Text = "Statistics"
		'
		'labelElapsedRenameTimeActual
		'
		Me.labelElapsedRenameTimeActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelElapsedRenameTimeActual.Location = New System.Drawing.Point(408, 64)
		Me.labelElapsedRenameTimeActual.Name = "labelElapsedRenameTimeActual"
		Me.labelElapsedRenameTimeActual.TabIndex = 14
		'
		'labelElapsedRenameTime
		'
		Me.labelElapsedRenameTime.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelElapsedRenameTime.Location = New System.Drawing.Point(312, 64)
		Me.labelElapsedRenameTime.Name = "labelElapsedRenameTime"
		Me.labelElapsedRenameTime.Size = New System.Drawing.Size(96, 23)
		Me.labelElapsedRenameTime.TabIndex = 13
		Me.labelElapsedRenameTime.Text = "Elapsed Time:"
		'
		'labelCurrentFilenameActual
		'
		Me.labelCurrentFilenameActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentFilenameActual.Location = New System.Drawing.Point(112, 112)
		Me.labelCurrentFilenameActual.Name = "labelCurrentFilenameActual"
		Me.labelCurrentFilenameActual.Size = New System.Drawing.Size(400, 23)
		Me.labelCurrentFilenameActual.TabIndex = 10
		'
		'labelCurrentFilenameRename
		'
		Me.labelCurrentFilenameRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentFilenameRename.Location = New System.Drawing.Point(8, 112)
		Me.labelCurrentFilenameRename.Name = "labelCurrentFilenameRename"
		Me.labelCurrentFilenameRename.TabIndex = 9
		Me.labelCurrentFilenameRename.Text = "Current Filename:"
		'
		'progressTotalRename
		'
		Me.progressTotalRename.Location = New System.Drawing.Point(8, 88)
		Me.progressTotalRename.Name = "progressTotalRename"
		Me.progressTotalRename.Size = New System.Drawing.Size(504, 16)
		Me.progressTotalRename.Step = 1
		Me.progressTotalRename.TabIndex = 8
		'
		'labelRenamedActual
		'
		Me.labelRenamedActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelRenamedActual.Location = New System.Drawing.Point(408, 40)
		Me.labelRenamedActual.Name = "labelRenamedActual"
		Me.labelRenamedActual.TabIndex = 7
		'
		'labelAddedID3Actual
		'
		Me.labelAddedID3Actual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelAddedID3Actual.Location = New System.Drawing.Point(408, 16)
		Me.labelAddedID3Actual.Name = "labelAddedID3Actual"
		Me.labelAddedID3Actual.TabIndex = 6
		'
		'labelCurrentSongNumberActual
		'
		Me.labelCurrentSongNumberActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentSongNumberActual.Location = New System.Drawing.Point(144, 40)
		Me.labelCurrentSongNumberActual.Name = "labelCurrentSongNumberActual"
		Me.labelCurrentSongNumberActual.TabIndex = 5
		'
		'labelNumberSongsToRenameActual
		'
		Me.labelNumberSongsToRenameActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelNumberSongsToRenameActual.Location = New System.Drawing.Point(144, 16)
		Me.labelNumberSongsToRenameActual.Name = "labelNumberSongsToRenameActual"
		Me.labelNumberSongsToRenameActual.TabIndex = 4
		'
		'labelRenamed
		'
		Me.labelRenamed.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelRenamed.Location = New System.Drawing.Point(312, 40)
		Me.labelRenamed.Name = "labelRenamed"
		Me.labelRenamed.Size = New System.Drawing.Size(96, 23)
		Me.labelRenamed.TabIndex = 3
		Me.labelRenamed.Text = "Renamed Songs:"
		'
		'labelAddedID3
		'
		Me.labelAddedID3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelAddedID3.Location = New System.Drawing.Point(312, 16)
		Me.labelAddedID3.Name = "labelAddedID3"
		Me.labelAddedID3.Size = New System.Drawing.Size(96, 23)
		Me.labelAddedID3.TabIndex = 2
		Me.labelAddedID3.Text = "Added ID3 Tags:"
		'
		'labelCurrentSongNumberRename
		'
		Me.labelCurrentSongNumberRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentSongNumberRename.Location = New System.Drawing.Point(8, 40)
		Me.labelCurrentSongNumberRename.Name = "labelCurrentSongNumberRename"
		Me.labelCurrentSongNumberRename.Size = New System.Drawing.Size(136, 23)
		Me.labelCurrentSongNumberRename.TabIndex = 1
		Me.labelCurrentSongNumberRename.Text = "Current Number of Song:"
		'
		'labelNumberSongsToRename
		'
		Me.labelNumberSongsToRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelNumberSongsToRename.Location = New System.Drawing.Point(8, 16)
		Me.labelNumberSongsToRename.Name = "labelNumberSongsToRename"
		Me.labelNumberSongsToRename.Size = New System.Drawing.Size(128, 23)
		Me.labelNumberSongsToRename.TabIndex = 0
		Me.labelNumberSongsToRename.Text = "Total Number of Songs:"
		'
		'groupSourceDirectoryRename
		'
		Me.groupSourceDirectoryRename.Controls.AddRange(New System.Windows.Forms.Control() {Me.checkboxRecurseRename, Me.buttonSourceDirectoryRename, Me.textboxSourceRenameDirectory, Me.labelSourceDirectoryRename})
		Me.groupSourceDirectoryRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.groupSourceDirectoryRename.Location = New System.Drawing.Point(8, 8)
		Me.groupSourceDirectoryRename.Name = "groupSourceDirectoryRename"
		Me.groupSourceDirectoryRename.Size = New System.Drawing.Size(520, 80)
		Me.groupSourceDirectoryRename.TabIndex = 2
		Me.groupSourceDirectoryRename.TabStop = False
		Me.groupSourceDirectoryRename.Text = "Source Directory"
		'
		'checkboxRecurseRename
		'
		Me.checkboxRecurseRename.Checked = True
		Me.checkboxRecurseRename.CheckState = System.Windows.Forms.CheckState.Checked
		Me.checkboxRecurseRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.checkboxRecurseRename.Location = New System.Drawing.Point(104, 48)
		Me.checkboxRecurseRename.Name = "checkboxRecurseRename"
		Me.checkboxRecurseRename.Size = New System.Drawing.Size(312, 24)
		Me.checkboxRecurseRename.TabIndex = 3
		Me.checkboxRecurseRename.Text = "Recurse sub-directories from the given source directory?"
		'
		'buttonSourceDirectoryRename
		'
		Me.buttonSourceDirectoryRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonSourceDirectoryRename.Location = New System.Drawing.Point(432, 24)
		Me.buttonSourceDirectoryRename.Name = "buttonSourceDirectoryRename"
		Me.buttonSourceDirectoryRename.Size = New System.Drawing.Size(75, 20)
		Me.buttonSourceDirectoryRename.TabIndex = 2
		Me.buttonSourceDirectoryRename.Text = "Browse"
		'
		'textboxSourceRenameDirectory
		'
		Me.textboxSourceRenameDirectory.Location = New System.Drawing.Point(104, 24)
		Me.textboxSourceRenameDirectory.Name = "textboxSourceRenameDirectory"
		Me.textboxSourceRenameDirectory.Size = New System.Drawing.Size(320, 20)
		Me.textboxSourceRenameDirectory.TabIndex = 1
		Me.textboxSourceRenameDirectory.Text = ""
		'
		'labelSourceDirectoryRename
		'
		Me.labelSourceDirectoryRename.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelSourceDirectoryRename.Location = New System.Drawing.Point(8, 26)
		Me.labelSourceDirectoryRename.Name = "labelSourceDirectoryRename"
		Me.labelSourceDirectoryRename.Size = New System.Drawing.Size(96, 20)
		Me.labelSourceDirectoryRename.TabIndex = 0
		Me.labelSourceDirectoryRename.Text = "Source Directory:"
		'
		'tabMP3Catalog
		'
		Me.tabMP3Catalog.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonCatalog, Me.groupStatisticsCatalog, Me.groupSourceDirectoryCatalog})
		Me.tabMP3Catalog.Location = New System.Drawing.Point(4, 22)
		Me.tabMP3Catalog.Name = "tabMP3Catalog"
		Me.tabMP3Catalog.Size = New System.Drawing.Size(536, 302)
		Me.tabMP3Catalog.TabIndex = 1
		Me.tabMP3Catalog.Text = "MP3 Catalog"
		'
		'buttonCatalog
		'
		Me.buttonCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonCatalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.buttonCatalog.Location = New System.Drawing.Point(181, 248)
		Me.buttonCatalog.Name = "buttonCatalog"
		Me.buttonCatalog.Size = New System.Drawing.Size(175, 40)
		Me.buttonCatalog.TabIndex = 5
		Me.buttonCatalog.Text = "CATALOG!"
		'
		'groupStatisticsCatalog
		'
		Me.groupStatisticsCatalog.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelElapsedCatalogTimeActual, Me.labelElapsedCatalogTime, Me.labelCurrentFilenameCatalogActual, Me.labelCurrentFilenameCatalog, Me.progressTotalCatalog, Me.labelAddedActual, Me.labelCurrentSongNumberCatalogActual, Me.labelNumberSongsToAddActual, Me.labelAdded, Me.labelCurrentSongNumberCatalog, Me.labelNumberSongsToAdd})
		Me.groupStatisticsCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.groupStatisticsCatalog.Location = New System.Drawing.Point(8, 96)
		Me.groupStatisticsCatalog.Name = "groupStatisticsCatalog"
		Me.groupStatisticsCatalog.Size = New System.Drawing.Size(520, 144)
		Me.groupStatisticsCatalog.TabIndex = 4
		Me.groupStatisticsCatalog.TabStop = False
		Me.groupStatisticsCatalog.Text = "Statistics"
		'
		'labelElapsedCatalogTimeActual
		'
		Me.labelElapsedCatalogTimeActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelElapsedCatalogTimeActual.Location = New System.Drawing.Point(408, 40)
		Me.labelElapsedCatalogTimeActual.Name = "labelElapsedCatalogTimeActual"
		Me.labelElapsedCatalogTimeActual.TabIndex = 12
		'
		'labelElapsedCatalogTime
		'
		Me.labelElapsedCatalogTime.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelElapsedCatalogTime.Location = New System.Drawing.Point(312, 40)
		Me.labelElapsedCatalogTime.Name = "labelElapsedCatalogTime"
		Me.labelElapsedCatalogTime.Size = New System.Drawing.Size(96, 23)
		Me.labelElapsedCatalogTime.TabIndex = 11
		Me.labelElapsedCatalogTime.Text = "Elapsed Time:"
		'
		'labelCurrentFilenameCatalogActual
		'
		Me.labelCurrentFilenameCatalogActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentFilenameCatalogActual.Location = New System.Drawing.Point(112, 112)
		Me.labelCurrentFilenameCatalogActual.Name = "labelCurrentFilenameCatalogActual"
		Me.labelCurrentFilenameCatalogActual.Size = New System.Drawing.Size(400, 23)
		Me.labelCurrentFilenameCatalogActual.TabIndex = 10
		'
		'labelCurrentFilenameCatalog
		'
		Me.labelCurrentFilenameCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentFilenameCatalog.Location = New System.Drawing.Point(8, 112)
		Me.labelCurrentFilenameCatalog.Name = "labelCurrentFilenameCatalog"
		Me.labelCurrentFilenameCatalog.TabIndex = 9
		Me.labelCurrentFilenameCatalog.Text = "Current Filename:"
		'
		'progressTotalCatalog
		'
		Me.progressTotalCatalog.Location = New System.Drawing.Point(8, 88)
		Me.progressTotalCatalog.Name = "progressTotalCatalog"
		Me.progressTotalCatalog.Size = New System.Drawing.Size(504, 16)
		Me.progressTotalCatalog.Step = 1
		Me.progressTotalCatalog.TabIndex = 8
		'
		'labelAddedActual
		'
		Me.labelAddedActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelAddedActual.Location = New System.Drawing.Point(408, 16)
		Me.labelAddedActual.Name = "labelAddedActual"
		Me.labelAddedActual.TabIndex = 7
		'
		'labelCurrentSongNumberCatalogActual
		'
		Me.labelCurrentSongNumberCatalogActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentSongNumberCatalogActual.Location = New System.Drawing.Point(144, 40)
		Me.labelCurrentSongNumberCatalogActual.Name = "labelCurrentSongNumberCatalogActual"
		Me.labelCurrentSongNumberCatalogActual.TabIndex = 5
		'
		'labelNumberSongsToAddActual
		'
		Me.labelNumberSongsToAddActual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelNumberSongsToAddActual.Location = New System.Drawing.Point(144, 16)
		Me.labelNumberSongsToAddActual.Name = "labelNumberSongsToAddActual"
		Me.labelNumberSongsToAddActual.TabIndex = 4
		'
		'labelAdded
		'
		Me.labelAdded.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelAdded.Location = New System.Drawing.Point(312, 16)
		Me.labelAdded.Name = "labelAdded"
		Me.labelAdded.Size = New System.Drawing.Size(96, 23)
		Me.labelAdded.TabIndex = 3
		Me.labelAdded.Text = "Added Songs:"
		'
		'labelCurrentSongNumberCatalog
		'
		Me.labelCurrentSongNumberCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelCurrentSongNumberCatalog.Location = New System.Drawing.Point(8, 40)
		Me.labelCurrentSongNumberCatalog.Name = "labelCurrentSongNumberCatalog"
		Me.labelCurrentSongNumberCatalog.Size = New System.Drawing.Size(136, 23)
		Me.labelCurrentSongNumberCatalog.TabIndex = 1
		Me.labelCurrentSongNumberCatalog.Text = "Current Number of Song:"
		'
		'labelNumberSongsToAdd
		'
		Me.labelNumberSongsToAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelNumberSongsToAdd.Location = New System.Drawing.Point(8, 16)
		Me.labelNumberSongsToAdd.Name = "labelNumberSongsToAdd"
		Me.labelNumberSongsToAdd.Size = New System.Drawing.Size(128, 23)
		Me.labelNumberSongsToAdd.TabIndex = 0
		Me.labelNumberSongsToAdd.Text = "Total Number of Songs:"
		'
		'groupSourceDirectoryCatalog
		'
		Me.groupSourceDirectoryCatalog.Controls.AddRange(New System.Windows.Forms.Control() {Me.checkboxRecurseCatalog, Me.buttonSourceDirectoryCatalog, Me.textboxSourceCatalogDirectory, Me.labelSourceDirectoryCatalog})
		Me.groupSourceDirectoryCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.groupSourceDirectoryCatalog.Location = New System.Drawing.Point(8, 8)
		Me.groupSourceDirectoryCatalog.Name = "groupSourceDirectoryCatalog"
		Me.groupSourceDirectoryCatalog.Size = New System.Drawing.Size(520, 80)
		Me.groupSourceDirectoryCatalog.TabIndex = 0
		Me.groupSourceDirectoryCatalog.TabStop = False
		Me.groupSourceDirectoryCatalog.Text = "Source Directory"
		'
		'checkboxRecurseCatalog
		'
		Me.checkboxRecurseCatalog.Checked = True
		Me.checkboxRecurseCatalog.CheckState = System.Windows.Forms.CheckState.Checked
		Me.checkboxRecurseCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.checkboxRecurseCatalog.Location = New System.Drawing.Point(104, 48)
		Me.checkboxRecurseCatalog.Name = "checkboxRecurseCatalog"
		Me.checkboxRecurseCatalog.Size = New System.Drawing.Size(320, 24)
		Me.checkboxRecurseCatalog.TabIndex = 3
		Me.checkboxRecurseCatalog.Text = "Recurse sub-directories from the given source directory?"
		'
		'buttonSourceDirectoryCatalog
		'
		Me.buttonSourceDirectoryCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonSourceDirectoryCatalog.Location = New System.Drawing.Point(432, 24)
		Me.buttonSourceDirectoryCatalog.Name = "buttonSourceDirectoryCatalog"
		Me.buttonSourceDirectoryCatalog.Size = New System.Drawing.Size(75, 20)
		Me.buttonSourceDirectoryCatalog.TabIndex = 2
		Me.buttonSourceDirectoryCatalog.Text = "Browse"
		'
		'textboxSourceCatalogDirectory
		'
		Me.textboxSourceCatalogDirectory.Location = New System.Drawing.Point(104, 24)
		Me.textboxSourceCatalogDirectory.Name = "textboxSourceCatalogDirectory"
		Me.textboxSourceCatalogDirectory.Size = New System.Drawing.Size(320, 20)
		Me.textboxSourceCatalogDirectory.TabIndex = 1
		Me.textboxSourceCatalogDirectory.Text = ""
		'
		'labelSourceDirectoryCatalog
		'
		Me.labelSourceDirectoryCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelSourceDirectoryCatalog.Location = New System.Drawing.Point(8, 26)
		Me.labelSourceDirectoryCatalog.Name = "labelSourceDirectoryCatalog"
		Me.labelSourceDirectoryCatalog.Size = New System.Drawing.Size(96, 20)
		Me.labelSourceDirectoryCatalog.TabIndex = 0
		Me.labelSourceDirectoryCatalog.Text = "Source Directory:"
		'
		'tabLogSummary
		'
		Me.tabLogSummary.Controls.AddRange(New System.Windows.Forms.Control() {Me.listboxLog})
		Me.tabLogSummary.Location = New System.Drawing.Point(4, 22)
		Me.tabLogSummary.Name = "tabLogSummary"
		Me.tabLogSummary.Size = New System.Drawing.Size(536, 302)
		Me.tabLogSummary.TabIndex = 2
		Me.tabLogSummary.Text = "Log Summary"
		'
		'listboxLog
		'
		Me.listboxLog.Location = New System.Drawing.Point(8, 8)
		Me.listboxLog.Name = "listboxLog"
		Me.listboxLog.SelectionMode = System.Windows.Forms.SelectionMode.None
		Me.listboxLog.Size = New System.Drawing.Size(520, 277)
		Me.listboxLog.TabIndex = 0
		'
		'menuMain
		'
		Me.menuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFile, Me.menuTools, Me.menuHelp})
		'
		'menuFile
		'
		Me.menuFile.Index = 0
		Me.menuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFileOpenUndo, Me.menuFileSaveLog, Me.menuFileBar1, Me.menuFileExit})
		Me.menuFile.Text = "&File"
		'
		'menuFileOpenUndo
		'
		Me.menuFileOpenUndo.Index = 0
		Me.menuFileOpenUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlO
		Me.menuFileOpenUndo.Text = "&Open Undo File"
		'
		'menuFileSaveLog
		'
		Me.menuFileSaveLog.Index = 1
		Me.menuFileSaveLog.Text = "Save Log"
		'
		'menuFileBar1
		'
		Me.menuFileBar1.Index = 2
		Me.menuFileBar1.Text = "-"
		'
		'menuFileExit
		'
		Me.menuFileExit.Index = 3
		Me.menuFileExit.Text = "E&xit"
		'
		'menuTools
		'
		Me.menuTools.Index = 1
		Me.menuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuToolsRenaming, Me.menuToolsOptions})
		Me.menuTools.Text = "&Tools"
		'
		'menuToolsRenaming
		'
		Me.menuToolsRenaming.Index = 0
		Me.menuToolsRenaming.Text = "&Renaming"
		'
		'menuToolsOptions
		'
		Me.menuToolsOptions.Index = 1
		Me.menuToolsOptions.Text = "&Options"
		'
		'menuHelp
		'
		Me.menuHelp.Index = 2
		Me.menuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuHelpReportBug, Me.menuHelpProvideSuggestion, Me.menuHelpBar1, Me.menuHelpAbout})
		Me.menuHelp.Text = "&Help"
		'
		'menuHelpReportBug
		'
		Me.menuHelpReportBug.Index = 0
		Me.menuHelpReportBug.Text = "&Report a Bug"
		'
		'menuHelpProvideSuggestion
		'
		Me.menuHelpProvideSuggestion.Index = 1
		Me.menuHelpProvideSuggestion.Text = "Provide a Suggestion"
		'
		'menuHelpBar1
		'
		Me.menuHelpBar1.Index = 2
		Me.menuHelpBar1.Text = "-"
		'
		'menuHelpAbout
		'
		Me.menuHelpAbout.Index = 3
		Me.menuHelpAbout.Text = "&About"
		'
		'openfiledialogOpenUndo
		'
		Me.openfiledialogOpenUndo.Filter = "Undo Files (*.undo)|*.undo"
		'
		'savefiledialogLog
		'
		Me.savefiledialogLog.Filter = "Log Files (*.log)|*.log"
		'
		'lblTrialInfo
		'
		Me.lblTrialInfo.ForeColor = System.Drawing.SystemColors.InactiveCaption
		Me.lblTrialInfo.Location = New System.Drawing.Point(380, 8)
		Me.lblTrialInfo.Name = "lblTrialInfo"
		Me.lblTrialInfo.Size = New System.Drawing.Size(184, 17)
		Me.lblTrialInfo.TabIndex = 1
		Me.lblTrialInfo.Text = "TRIAL VERSION: xxx renames left"
		Me.lblTrialInfo.Visible = False
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(562, 347)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTrialInfo, Me.tabControl})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Menu = Me.menuMain
		Me.Name = "frmMain"
		Me.Text = "Soundware mp3Toolbox 1.0"
		Me.tabControl.ResumeLayout(False)
		Me.tabMP3Rename.ResumeLayout(False)
		Me.groupStatisticsRename.ResumeLayout(False)
		Me.groupSourceDirectoryRename.ResumeLayout(False)
		Me.tabMP3Catalog.ResumeLayout(False)
		Me.groupStatisticsCatalog.ResumeLayout(False)
		Me.groupSourceDirectoryCatalog.ResumeLayout(False)
		Me.tabLogSummary.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
