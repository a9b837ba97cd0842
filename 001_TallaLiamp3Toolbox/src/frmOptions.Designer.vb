Partial Class frmOptions
    Inherits System.Windows.Forms.Form

#Region "Windows Forms Designer generated code"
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents comboboxDateFormat As System.Windows.Forms.ComboBox
    Friend WithEvents labelDateFormat As System.Windows.Forms.Label
    Friend WithEvents checkPreferID3 As System.Windows.Forms.CheckBox
    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents checkEnableUndo As System.Windows.Forms.CheckBox
    Friend WithEvents optAccess As System.Windows.Forms.RadioButton
    Friend WithEvents optSQLServer As System.Windows.Forms.RadioButton
    Friend WithEvents checkRenameReadOnly As System.Windows.Forms.CheckBox
    Friend WithEvents tabDatabaseTypes As System.Windows.Forms.TabControl
    Friend WithEvents tabAccess As System.Windows.Forms.TabPage
    Friend WithEvents tabSQLServer As System.Windows.Forms.TabPage
    Friend WithEvents checkRenameRemove As System.Windows.Forms.CheckBox
    Friend WithEvents optWindowsAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents optSQLAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents tabOptions As System.Windows.Forms.TabControl
    Friend WithEvents buttonApply As System.Windows.Forms.Button
    Friend WithEvents checkRenameAdd As System.Windows.Forms.CheckBox
    Friend WithEvents tabCatalog As System.Windows.Forms.TabPage
    Friend WithEvents fmeSQLServer As System.Windows.Forms.GroupBox
    Friend WithEvents fmeAccess As System.Windows.Forms.GroupBox
    Friend WithEvents checkPreviewMode As System.Windows.Forms.CheckBox
    Friend WithEvents fmeDatabaseType As System.Windows.Forms.GroupBox
    Friend WithEvents tabGeneralOptions As System.Windows.Forms.TabPage
    Friend WithEvents textboxSQLUserId As System.Windows.Forms.TextBox
    Friend WithEvents columnhdrDirectoryName As System.Windows.Forms.ColumnHeader
    Friend WithEvents textboxSQLServerName As System.Windows.Forms.TextBox
    Friend WithEvents textboxDatabasePath As System.Windows.Forms.TextBox
    Friend WithEvents labelPassword As System.Windows.Forms.Label
    Friend WithEvents labelUserId As System.Windows.Forms.Label
    Friend WithEvents listviewServiceDirectories As System.Windows.Forms.ListView
    Friend WithEvents labelSQLServerName As System.Windows.Forms.Label
    Friend WithEvents labelDatabasePath As System.Windows.Forms.Label
    Friend WithEvents labelDatabaseName As System.Windows.Forms.Label
    Friend WithEvents textboxDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents buttonDeleteServiceDirectory As System.Windows.Forms.Button
    Friend WithEvents buttonCreateAccessDatabase As System.Windows.Forms.Button
    Friend WithEvents textboxSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents buttonBrowse As System.Windows.Forms.Button
    Friend WithEvents buttonAddServiceDirectory As System.Windows.Forms.Button
    Friend WithEvents buttonSelect As System.Windows.Forms.Button
    Friend WithEvents openFileDialogSelectAccess As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblSQLDirectory As System.Windows.Forms.Label
    Friend WithEvents textboxSQLDirectory As System.Windows.Forms.TextBox
    Friend WithEvents tabService As System.Windows.Forms.TabPage
    Friend WithEvents buttonCreateSQLDatabase As System.Windows.Forms.Button
    Friend WithEvents groupGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents checkMP3Extension As System.Windows.Forms.CheckBox
    Friend WithEvents checkLogging As System.Windows.Forms.CheckBox
    Friend WithEvents tooltipOptions As System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tabOptions = New System.Windows.Forms.TabControl
        Me.tabGeneralOptions = New System.Windows.Forms.TabPage
        Me.groupGeneral = New System.Windows.Forms.GroupBox
        Me.comboboxDateFormat = New System.Windows.Forms.ComboBox
        Me.labelDateFormat = New System.Windows.Forms.Label
        Me.checkPreferID3 = New System.Windows.Forms.CheckBox
        Me.checkRenameAdd = New System.Windows.Forms.CheckBox
        Me.checkRenameRemove = New System.Windows.Forms.CheckBox
        Me.checkRenameReadOnly = New System.Windows.Forms.CheckBox
        Me.checkEnableUndo = New System.Windows.Forms.CheckBox
        Me.checkPreviewMode = New System.Windows.Forms.CheckBox
        Me.checkLogging = New System.Windows.Forms.CheckBox
        Me.checkMP3Extension = New System.Windows.Forms.CheckBox
        Me.tabCatalog = New System.Windows.Forms.TabPage
        Me.tabDatabaseTypes = New System.Windows.Forms.TabControl
        Me.tabSQLServer = New System.Windows.Forms.TabPage
        Me.fmeSQLServer = New System.Windows.Forms.GroupBox
        Me.buttonCreateSQLDatabase = New System.Windows.Forms.Button
        Me.textboxSQLDirectory = New System.Windows.Forms.TextBox
        Me.lblSQLDirectory = New System.Windows.Forms.Label
        Me.labelPassword = New System.Windows.Forms.Label
        Me.labelUserId = New System.Windows.Forms.Label
        Me.textboxSQLPassword = New System.Windows.Forms.TextBox
        Me.textboxSQLUserId = New System.Windows.Forms.TextBox
        Me.optSQLAuthentication = New System.Windows.Forms.RadioButton
        Me.optWindowsAuthentication = New System.Windows.Forms.RadioButton
        Me.textboxSQLServerName = New System.Windows.Forms.TextBox
        Me.labelSQLServerName = New System.Windows.Forms.Label
        Me.tabAccess = New System.Windows.Forms.TabPage
        Me.fmeAccess = New System.Windows.Forms.GroupBox
        Me.buttonSelect = New System.Windows.Forms.Button
        Me.buttonCreateAccessDatabase = New System.Windows.Forms.Button
        Me.textboxDatabaseName = New System.Windows.Forms.TextBox
        Me.labelDatabaseName = New System.Windows.Forms.Label
        Me.buttonBrowse = New System.Windows.Forms.Button
        Me.textboxDatabasePath = New System.Windows.Forms.TextBox
        Me.labelDatabasePath = New System.Windows.Forms.Label
        Me.fmeDatabaseType = New System.Windows.Forms.GroupBox
        Me.optSQLServer = New System.Windows.Forms.RadioButton
        Me.optAccess = New System.Windows.Forms.RadioButton
        Me.tabService = New System.Windows.Forms.TabPage
        Me.listviewServiceDirectories = New System.Windows.Forms.ListView
        Me.columnhdrDirectoryName = New System.Windows.Forms.ColumnHeader
        Me.buttonDeleteServiceDirectory = New System.Windows.Forms.Button
        Me.buttonAddServiceDirectory = New System.Windows.Forms.Button
        Me.buttonOK = New System.Windows.Forms.Button
        Me.buttonApply = New System.Windows.Forms.Button
        Me.buttonCancel = New System.Windows.Forms.Button
        Me.openFileDialogSelectAccess = New System.Windows.Forms.OpenFileDialog
        Me.tooltipOptions = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabOptions.SuspendLayout()
        Me.tabGeneralOptions.SuspendLayout()
        Me.groupGeneral.SuspendLayout()
        Me.tabCatalog.SuspendLayout()
        Me.tabDatabaseTypes.SuspendLayout()
        Me.tabSQLServer.SuspendLayout()
        Me.fmeSQLServer.SuspendLayout()
        Me.tabAccess.SuspendLayout()
        Me.fmeAccess.SuspendLayout()
        Me.fmeDatabaseType.SuspendLayout()
        Me.tabService.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOptions
        '
        Me.tabOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabGeneralOptions, Me.tabCatalog, Me.tabService})
        Me.tabOptions.HotTrack = True
        Me.tabOptions.Location = New System.Drawing.Point(8, 8)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(424, 304)
        Me.tabOptions.TabIndex = 0
        '
        'tabGeneralOptions
        '
        Me.tabGeneralOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.groupGeneral})
        Me.tabGeneralOptions.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneralOptions.Name = "tabGeneralOptions"
        Me.tabGeneralOptions.Size = New System.Drawing.Size(416, 278)
        Me.tabGeneralOptions.TabIndex = 2
        Me.tabGeneralOptions.Text = "Options"
        '
        'groupGeneral
        '
        Me.groupGeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.comboboxDateFormat, Me.labelDateFormat, Me.checkPreferID3, Me.checkRenameAdd, Me.checkRenameRemove, Me.checkRenameReadOnly, Me.checkEnableUndo, Me.checkPreviewMode, Me.checkLogging, Me.checkMP3Extension})
        Me.groupGeneral.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupGeneral.Location = New System.Drawing.Point(8, 8)
        Me.groupGeneral.Name = "groupGeneral"
        Me.groupGeneral.Size = New System.Drawing.Size(400, 264)
        Me.groupGeneral.TabIndex = 0
        Me.groupGeneral.TabStop = False
        Me.groupGeneral.Text = "General Options"
        '
        'comboboxDateFormat
        '
        Me.comboboxDateFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxDateFormat.Items.AddRange(New Object() {"MM.DD.YYYY", "DD.MM.YYYY", "YYYY.MM.DD", "YYYY.DD.MM"})
        Me.comboboxDateFormat.Location = New System.Drawing.Point(96, 208)
        Me.comboboxDateFormat.Name = "comboboxDateFormat"
        Me.comboboxDateFormat.Size = New System.Drawing.Size(136, 21)
        Me.comboboxDateFormat.TabIndex = 9
        '
        'labelDateFormat
        '
        Me.labelDateFormat.Location = New System.Drawing.Point(16, 210)
        Me.labelDateFormat.Name = "labelDateFormat"
        Me.labelDateFormat.Size = New System.Drawing.Size(80, 16)
        Me.labelDateFormat.TabIndex = 8
        Me.labelDateFormat.Text = "Date Format:"
        '
        'checkPreferID3
        '
        Me.checkPreferID3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkPreferID3.Location = New System.Drawing.Point(16, 184)
        Me.checkPreferID3.Name = "checkPreferID3"
        Me.checkPreferID3.Size = New System.Drawing.Size(256, 24)
        Me.checkPreferID3.TabIndex = 7
        Me.checkPreferID3.Text = "Prefer ID3 tags when renaming?"
        '
        'checkRenameAdd
        '
        Me.checkRenameAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkRenameAdd.Location = New System.Drawing.Point(16, 160)
        Me.checkRenameAdd.Name = "checkRenameAdd"
        Me.checkRenameAdd.Size = New System.Drawing.Size(256, 24)
        Me.checkRenameAdd.TabIndex = 6
        Me.checkRenameAdd.Text = "Enable adding read-only attribute to all files"
        '
        'checkRenameRemove
        '
        Me.checkRenameRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkRenameRemove.Location = New System.Drawing.Point(16, 136)
        Me.checkRenameRemove.Name = "checkRenameRemove"
        Me.checkRenameRemove.Size = New System.Drawing.Size(256, 24)
        Me.checkRenameRemove.TabIndex = 5
        Me.checkRenameRemove.Text = "Enable removing read-only attribute"
        '
        'checkRenameReadOnly
        '
        Me.checkRenameReadOnly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkRenameReadOnly.Location = New System.Drawing.Point(16, 112)
        Me.checkRenameReadOnly.Name = "checkRenameReadOnly"
        Me.checkRenameReadOnly.Size = New System.Drawing.Size(256, 24)
        Me.checkRenameReadOnly.TabIndex = 4
        Me.checkRenameReadOnly.Text = "Enable renaming of read-only files"
        '
        'checkEnableUndo
        '
        Me.checkEnableUndo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkEnableUndo.Location = New System.Drawing.Point(16, 88)
        Me.checkEnableUndo.Name = "checkEnableUndo"
        Me.checkEnableUndo.Size = New System.Drawing.Size(256, 24)
        Me.checkEnableUndo.TabIndex = 3
        Me.checkEnableUndo.Text = "Enable undo support for renaming"
        '
        'checkPreviewMode
        '
        Me.checkPreviewMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkPreviewMode.Location = New System.Drawing.Point(16, 64)
        Me.checkPreviewMode.Name = "checkPreviewMode"
        Me.checkPreviewMode.Size = New System.Drawing.Size(256, 24)
        Me.checkPreviewMode.TabIndex = 2
        Me.checkPreviewMode.Text = "Enable preview mode"
        '
        'checkLogging
        '
        Me.checkLogging.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkLogging.Location = New System.Drawing.Point(16, 40)
        Me.checkLogging.Name = "checkLogging"
        Me.checkLogging.Size = New System.Drawing.Size(256, 24)
        Me.checkLogging.TabIndex = 1
        Me.checkLogging.Text = "Enable logging of automated features"
        Me.checkLogging.ThreeState = True
        '
        'checkMP3Extension
        '
        Me.checkMP3Extension.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkMP3Extension.Location = New System.Drawing.Point(16, 16)
        Me.checkMP3Extension.Name = "checkMP3Extension"
        Me.checkMP3Extension.Size = New System.Drawing.Size(256, 24)
        Me.checkMP3Extension.TabIndex = 0
        Me.checkMP3Extension.Text = "Always assume MP3s have a .mp3 extension"
        '
        'tabCatalog
        '
        Me.tabCatalog.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabDatabaseTypes, Me.fmeDatabaseType})
        Me.tabCatalog.Location = New System.Drawing.Point(4, 22)
        Me.tabCatalog.Name = "tabCatalog"
        Me.tabCatalog.Size = New System.Drawing.Size(416, 278)
        Me.tabCatalog.TabIndex = 0
        Me.tabCatalog.Text = "Database Options"
        '
        'tabDatabaseTypes
        '
        Me.tabDatabaseTypes.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabSQLServer, Me.tabAccess})
        Me.tabDatabaseTypes.Location = New System.Drawing.Point(8, 64)
        Me.tabDatabaseTypes.Name = "tabDatabaseTypes"
        Me.tabDatabaseTypes.SelectedIndex = 0
        Me.tabDatabaseTypes.Size = New System.Drawing.Size(400, 208)
        Me.tabDatabaseTypes.TabIndex = 8
        '
        'tabSQLServer
        '
        Me.tabSQLServer.Controls.AddRange(New System.Windows.Forms.Control() {Me.fmeSQLServer})
        Me.tabSQLServer.Location = New System.Drawing.Point(4, 22)
        Me.tabSQLServer.Name = "tabSQLServer"
        Me.tabSQLServer.Size = New System.Drawing.Size(392, 182)
        Me.tabSQLServer.TabIndex = 1
        Me.tabSQLServer.Text = "SQL Server"
        '
        'fmeSQLServer
        '
        Me.fmeSQLServer.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonCreateSQLDatabase, Me.textboxSQLDirectory, Me.lblSQLDirectory, Me.labelPassword, Me.labelUserId, Me.textboxSQLPassword, Me.textboxSQLUserId, Me.optSQLAuthentication, Me.optWindowsAuthentication, Me.textboxSQLServerName, Me.labelSQLServerName})
        Me.fmeSQLServer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fmeSQLServer.Name = "fmeSQLServer"
        Me.fmeSQLServer.Size = New System.Drawing.Size(392, 176)
        Me.fmeSQLServer.TabIndex = 8
        Me.fmeSQLServer.TabStop = False
        '
        'buttonCreateSQLDatabase
        '
        Me.buttonCreateSQLDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCreateSQLDatabase.Location = New System.Drawing.Point(312, 144)
        Me.buttonCreateSQLDatabase.Name = "buttonCreateSQLDatabase"
        Me.buttonCreateSQLDatabase.Size = New System.Drawing.Size(75, 20)
        Me.buttonCreateSQLDatabase.TabIndex = 18
        Me.buttonCreateSQLDatabase.Text = "Create"
        '
        'textboxSQLDirectory
        '
        Me.textboxSQLDirectory.Location = New System.Drawing.Point(120, 144)
        Me.textboxSQLDirectory.Name = "textboxSQLDirectory"
        Me.textboxSQLDirectory.Size = New System.Drawing.Size(184, 20)
        Me.textboxSQLDirectory.TabIndex = 17
        Me.textboxSQLDirectory.Text = "C:\Program Files\Microsoft SQL Server\MSSQL\Data\"
        '
        'lblSQLDirectory
        '
        Me.lblSQLDirectory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSQLDirectory.Location = New System.Drawing.Point(16, 146)
        Me.lblSQLDirectory.Name = "lblSQLDirectory"
        Me.lblSQLDirectory.Size = New System.Drawing.Size(104, 16)
        Me.lblSQLDirectory.TabIndex = 16
        Me.lblSQLDirectory.Text = "Database Directory:"
        '
        'labelPassword
        '
        Me.labelPassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelPassword.Location = New System.Drawing.Point(48, 114)
        Me.labelPassword.Name = "labelPassword"
        Me.labelPassword.Size = New System.Drawing.Size(64, 16)
        Me.labelPassword.TabIndex = 15
        Me.labelPassword.Text = "Password:"
        '
        'labelUserId
        '
        Me.labelUserId.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelUserId.Location = New System.Drawing.Point(48, 90)
        Me.labelUserId.Name = "labelUserId"
        Me.labelUserId.Size = New System.Drawing.Size(56, 16)
        Me.labelUserId.TabIndex = 14
        Me.labelUserId.Text = "User Id:"
        '
        'textboxSQLPassword
        '
        Me.textboxSQLPassword.Enabled = False
        Me.textboxSQLPassword.Location = New System.Drawing.Point(120, 112)
        Me.textboxSQLPassword.Name = "textboxSQLPassword"
        Me.textboxSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textboxSQLPassword.Size = New System.Drawing.Size(216, 20)
        Me.textboxSQLPassword.TabIndex = 8
        Me.textboxSQLPassword.Text = ""
        '
        'textboxSQLUserId
        '
        Me.textboxSQLUserId.Enabled = False
        Me.textboxSQLUserId.Location = New System.Drawing.Point(120, 88)
        Me.textboxSQLUserId.Name = "textboxSQLUserId"
        Me.textboxSQLUserId.Size = New System.Drawing.Size(216, 20)
        Me.textboxSQLUserId.TabIndex = 7
        Me.textboxSQLUserId.Text = ""
        '
        'optSQLAuthentication
        '
        Me.optSQLAuthentication.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optSQLAuthentication.Location = New System.Drawing.Point(24, 64)
        Me.optSQLAuthentication.Name = "optSQLAuthentication"
        Me.optSQLAuthentication.Size = New System.Drawing.Size(312, 24)
        Me.optSQLAuthentication.TabIndex = 6
        Me.optSQLAuthentication.Text = "SQL Authentication"
        '
        'optWindowsAuthentication
        '
        Me.optWindowsAuthentication.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optWindowsAuthentication.Location = New System.Drawing.Point(24, 40)
        Me.optWindowsAuthentication.Name = "optWindowsAuthentication"
        Me.optWindowsAuthentication.Size = New System.Drawing.Size(312, 24)
        Me.optWindowsAuthentication.TabIndex = 5
        Me.optWindowsAuthentication.Text = "Integrated Windows Authentication"
        '
        'textboxSQLServerName
        '
        Me.textboxSQLServerName.Location = New System.Drawing.Point(120, 16)
        Me.textboxSQLServerName.Name = "textboxSQLServerName"
        Me.textboxSQLServerName.Size = New System.Drawing.Size(216, 20)
        Me.textboxSQLServerName.TabIndex = 4
        Me.textboxSQLServerName.Text = "localhost"
        '
        'labelSQLServerName
        '
        Me.labelSQLServerName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelSQLServerName.Location = New System.Drawing.Point(16, 18)
        Me.labelSQLServerName.Name = "labelSQLServerName"
        Me.labelSQLServerName.Size = New System.Drawing.Size(100, 16)
        Me.labelSQLServerName.TabIndex = 8
        Me.labelSQLServerName.Text = "SQL Server Name:"
        '
        'tabAccess
        '
        Me.tabAccess.Controls.AddRange(New System.Windows.Forms.Control() {Me.fmeAccess})
        Me.tabAccess.Location = New System.Drawing.Point(4, 22)
        Me.tabAccess.Name = "tabAccess"
        Me.tabAccess.Size = New System.Drawing.Size(392, 182)
        Me.tabAccess.TabIndex = 0
        Me.tabAccess.Text = "Access"
        Me.tabAccess.Visible = False
        '
        'fmeAccess
        '
        Me.fmeAccess.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonSelect, Me.buttonCreateAccessDatabase, Me.textboxDatabaseName, Me.labelDatabaseName, Me.buttonBrowse, Me.textboxDatabasePath, Me.labelDatabasePath})
        Me.fmeAccess.Name = "fmeAccess"
        Me.fmeAccess.Size = New System.Drawing.Size(392, 176)
        Me.fmeAccess.TabIndex = 2
        Me.fmeAccess.TabStop = False
        '
        'buttonSelect
        '
        Me.buttonSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonSelect.Location = New System.Drawing.Point(312, 40)
        Me.buttonSelect.Name = "buttonSelect"
        Me.buttonSelect.Size = New System.Drawing.Size(75, 20)
        Me.buttonSelect.TabIndex = 14
        Me.buttonSelect.Text = "Select"
        '
        'buttonCreateAccessDatabase
        '
        Me.buttonCreateAccessDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCreateAccessDatabase.Location = New System.Drawing.Point(232, 40)
        Me.buttonCreateAccessDatabase.Name = "buttonCreateAccessDatabase"
        Me.buttonCreateAccessDatabase.Size = New System.Drawing.Size(75, 20)
        Me.buttonCreateAccessDatabase.TabIndex = 13
        Me.buttonCreateAccessDatabase.Text = "Create"
        '
        'textboxDatabaseName
        '
        Me.textboxDatabaseName.Location = New System.Drawing.Point(104, 40)
        Me.textboxDatabaseName.Name = "textboxDatabaseName"
        Me.textboxDatabaseName.Size = New System.Drawing.Size(120, 20)
        Me.textboxDatabaseName.TabIndex = 12
        Me.textboxDatabaseName.Text = ""
        '
        'labelDatabaseName
        '
        Me.labelDatabaseName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelDatabaseName.Location = New System.Drawing.Point(8, 42)
        Me.labelDatabaseName.Name = "labelDatabaseName"
        Me.labelDatabaseName.Size = New System.Drawing.Size(96, 14)
        Me.labelDatabaseName.TabIndex = 11
        Me.labelDatabaseName.Text = "Database Name:"
        '
        'buttonBrowse
        '
        Me.buttonBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonBrowse.Location = New System.Drawing.Point(312, 16)
        Me.buttonBrowse.Name = "buttonBrowse"
        Me.buttonBrowse.Size = New System.Drawing.Size(75, 20)
        Me.buttonBrowse.TabIndex = 10
        Me.buttonBrowse.Text = "Browse"
        '
        'textboxDatabasePath
        '
        Me.textboxDatabasePath.Location = New System.Drawing.Point(104, 16)
        Me.textboxDatabasePath.Name = "textboxDatabasePath"
        Me.textboxDatabasePath.Size = New System.Drawing.Size(200, 20)
        Me.textboxDatabasePath.TabIndex = 9
        Me.textboxDatabasePath.Text = ""
        '
        'labelDatabasePath
        '
        Me.labelDatabasePath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelDatabasePath.Location = New System.Drawing.Point(8, 18)
        Me.labelDatabasePath.Name = "labelDatabasePath"
        Me.labelDatabasePath.Size = New System.Drawing.Size(96, 14)
        Me.labelDatabasePath.TabIndex = 2
        Me.labelDatabasePath.Text = "Database Path:"
        '
        'fmeDatabaseType
        '
        Me.fmeDatabaseType.Controls.AddRange(New System.Windows.Forms.Control() {Me.optSQLServer, Me.optAccess})
        Me.fmeDatabaseType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fmeDatabaseType.Location = New System.Drawing.Point(8, 8)
        Me.fmeDatabaseType.Name = "fmeDatabaseType"
        Me.fmeDatabaseType.Size = New System.Drawing.Size(400, 48)
        Me.fmeDatabaseType.TabIndex = 7
        Me.fmeDatabaseType.TabStop = False
        Me.fmeDatabaseType.Text = "Database Type"
        '
        'optSQLServer
        '
        Me.optSQLServer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optSQLServer.Location = New System.Drawing.Point(48, 16)
        Me.optSQLServer.Name = "optSQLServer"
        Me.optSQLServer.TabIndex = 2
        Me.optSQLServer.Text = "SQL Server"
        '
        'optAccess
        '
        Me.optAccess.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optAccess.Location = New System.Drawing.Point(224, 16)
        Me.optAccess.Name = "optAccess"
        Me.optAccess.Size = New System.Drawing.Size(112, 24)
        Me.optAccess.TabIndex = 3
        Me.optAccess.Text = "Access Database"
        '
        'tabService
        '
        Me.tabService.Controls.AddRange(New System.Windows.Forms.Control() {Me.listviewServiceDirectories, Me.buttonDeleteServiceDirectory, Me.buttonAddServiceDirectory})
        Me.tabService.Location = New System.Drawing.Point(4, 22)
        Me.tabService.Name = "tabService"
        Me.tabService.Size = New System.Drawing.Size(416, 278)
        Me.tabService.TabIndex = 3
        Me.tabService.Text = "Service Options"
        '
        'listviewServiceDirectories
        '
        Me.listviewServiceDirectories.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnhdrDirectoryName})
        Me.listviewServiceDirectories.FullRowSelect = True
        Me.listviewServiceDirectories.Location = New System.Drawing.Point(8, 8)
        Me.listviewServiceDirectories.MultiSelect = False
        Me.listviewServiceDirectories.Name = "listviewServiceDirectories"
        Me.listviewServiceDirectories.Size = New System.Drawing.Size(400, 232)
        Me.listviewServiceDirectories.TabIndex = 3
        Me.listviewServiceDirectories.View = System.Windows.Forms.View.Details
        '
        'columnhdrDirectoryName
        '
        Me.columnhdrDirectoryName.Text = "Directories to Monitor"
        Me.columnhdrDirectoryName.Width = 256
        '
        'buttonDeleteServiceDirectory
        '
        Me.buttonDeleteServiceDirectory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonDeleteServiceDirectory.Location = New System.Drawing.Point(96, 248)
        Me.buttonDeleteServiceDirectory.Name = "buttonDeleteServiceDirectory"
        Me.buttonDeleteServiceDirectory.TabIndex = 2
        Me.buttonDeleteServiceDirectory.Text = "Delete"
        '
        'buttonAddServiceDirectory
        '
        Me.buttonAddServiceDirectory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonAddServiceDirectory.Location = New System.Drawing.Point(8, 248)
        Me.buttonAddServiceDirectory.Name = "buttonAddServiceDirectory"
        Me.buttonAddServiceDirectory.TabIndex = 1
        Me.buttonAddServiceDirectory.Text = "Add"
        '
        'buttonOK
        '
        Me.buttonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOK.Location = New System.Drawing.Point(184, 320)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.TabIndex = 1
        Me.buttonOK.Text = "OK"
        '
        'buttonApply
        '
        Me.buttonApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonApply.Location = New System.Drawing.Point(357, 320)
        Me.buttonApply.Name = "buttonApply"
        Me.buttonApply.TabIndex = 2
        Me.buttonApply.Text = "Apply"
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(272, 320)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.TabIndex = 3
        Me.buttonCancel.Text = "Cancel"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(440, 350)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonCancel, Me.buttonApply, Me.buttonOK, Me.tabOptions})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.tabOptions.ResumeLayout(False)
        Me.tabGeneralOptions.ResumeLayout(False)
        Me.groupGeneral.ResumeLayout(False)
        Me.tabCatalog.ResumeLayout(False)
        Me.tabDatabaseTypes.ResumeLayout(False)
        Me.tabSQLServer.ResumeLayout(False)
        Me.fmeSQLServer.ResumeLayout(False)
        Me.tabAccess.ResumeLayout(False)
        Me.fmeAccess.ResumeLayout(False)
        Me.fmeDatabaseType.ResumeLayout(False)
        Me.tabService.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
