''' <summary>
''' Gives the user an options dialog that edits one settings object (_regAllValuesTemp): where the
''' song catalog database lives (Access file or SQL Server, with Windows or SQL login), a list of
''' service directories, and several rename and logging switches. The constructor and Load copy the
''' settings into the controls. SaveDatabaseInformation checks and copies the database fields back,
''' and SaveOtherInformation copies the rest. OK and Apply run both in that order, and nothing else
''' is written unless the first succeeds. The dialog can also create an empty Access file or a
''' MusicCatalog SQL Server database, each with a Songs table.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' Set by a successful Apply, so Cancel still reports OK because the settings were already
    ''' changed.
    ''' </summary>
    Private _bApplyDone As Boolean = False
    ''' <summary>
    ''' The form's own copy of the service directory list. It is kept in the same order as the list
    ''' view rows, because delete removes by the list view index. It is Nothing when the list is
    ''' empty.
    ''' </summary>
    Private _sServiceDirectories() As String

    Public _regAllValuesTemp As Core.RegistryOperations

    Public Sub New(ByVal regAllValues As Core.RegistryOperations)
        MyBase.New()

        ' With no settings passed in, a new RegistryOperations is used, and the controls keep
        ' their Designer state.
        If IsNothing(regAllValues) Then
            _regAllValuesTemp = New Core.RegistryOperations
        Else
            _regAllValuesTemp = regAllValues
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The option buttons are set after InitializeComponent because their CheckedChanged
        ' handlers write the type back to _regAllValuesTemp and enable or disable the login boxes.
        ' The authentication choice is only shown for SQL Server.
        If (IsNothing(regAllValues) = False) Then
            If _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbAccess Then
                optAccess.Checked = True
                optSQLServer.Checked = False
                tabDatabaseTypes.SelectedTab = tabAccess
            ElseIf _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbSQLServer Then
                optAccess.Checked = False
                optSQLServer.Checked = True
                tabDatabaseTypes.SelectedTab = tabSQLServer
                If _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authWindows Then
                    optWindowsAuthentication.Checked = True
                    optSQLAuthentication.Checked = False
                ElseIf _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authSQL Then
                    optWindowsAuthentication.Checked = False
                    optSQLAuthentication.Checked = True
                End If 'End Windows Authentication Setting 
            End If 'End Database Selection
        End If 'End If there are registry values
    End Sub

    ' Private Methods ************************************************************************************************************
    Private Function SaveDatabaseInformation() As Boolean

        ' Branches on the type the option handlers last set, not on which tab is visible. Any
        ' other type saves nothing here and returns True.
        If _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbAccess Then 'Access
            ' Both boxes must be non-blank after trimming. Access has no login, so authentication
            ' is forced to Windows and any stored SQL credentials are cleared.
            If (textboxDatabasePath.Text.Trim.Length > 0 And textboxDatabaseName.Text.Trim.Length > 0) Then
                _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authWindows
                _regAllValuesTemp.SQLUserID = ""
                _regAllValuesTemp.SQLUserPassword = ""
                ' Normalises the directory to exactly one trailing backslash, for example
                ' "D:\Data\\" and "D:\Data" both become "D:\Data\", so the path and name can be
                ' joined directly.
                _regAllValuesTemp.DatabasePath = textboxDatabasePath.Text.Trim.TrimEnd(New Char() {"\"c}) + "\"
                _regAllValuesTemp.DatabaseName = textboxDatabaseName.Text.Trim
            Else
                MessageBox.Show("The database directory and name must not be empty!", "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        ElseIf _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbSQLServer Then 'SQL Server
            ' The server name is required under either login type. Under Windows authentication
            ' the SQL user and password are cleared rather than kept.
            If textboxSQLServerName.Text.Trim.Length > 0 Then
                If _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authWindows Then 'Windows Authentication
                    _regAllValuesTemp.SQLUserID = ""
                    _regAllValuesTemp.SQLUserPassword = ""
                ElseIf _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authSQL Then 'SQL Authentication
                    ' Under SQL authentication the user and password must both be non-blank. On
                    ' failure the method returns before any SQL Server field is written.
                    If textboxSQLUserId.Text.Trim.Length > 0 And textboxSQLPassword.Text.Trim.Length > 0 Then
                        _regAllValuesTemp.SQLUserID = textboxSQLUserId.Text.Trim
                        _regAllValuesTemp.SQLUserPassword = textboxSQLPassword.Text.Trim
                    Else
                        MessageBox.Show("The database user and password must not be empty!", "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
                ' The Access path and name are cleared, so only one database type keeps a stored
                ' location.
                _regAllValuesTemp.SQLServerName = textboxSQLServerName.Text.Trim
                _regAllValuesTemp.SQLDirectory = textboxSQLDirectory.Text.Trim
                _regAllValuesTemp.DatabasePath = ""
                _regAllValuesTemp.DatabaseName = ""
            Else
                MessageBox.Show("The database server name must not be empty!", "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If 'End save database type 
        Return True
    End Function

    ''' <summary>
    ''' Runs only after SaveDatabaseInformation has returned True.
    ''' </summary>
    Private Sub SaveOtherInformation()

        _regAllValuesTemp.MP3Extension = checkMP3Extension.Checked
        ' Logging takes the three-state CheckState, so the dim middle state is stored as its own
        ' value (the tooltip set in Load gives its meaning).
        _regAllValuesTemp.Logging = checkLogging.CheckState
        ' Hands over the form's array, which may be Nothing when every directory was removed.
        _regAllValuesTemp.ServiceDirectories = _sServiceDirectories
        _regAllValuesTemp.EnablePreview = checkPreviewMode.Checked
        _regAllValuesTemp.EnableUndo = checkEnableUndo.Checked
        _regAllValuesTemp.EnableRenameReadOnly = checkRenameReadOnly.Checked
        _regAllValuesTemp.EnableReadOnlyRemove = checkRenameRemove.Checked
        _regAllValuesTemp.EnableReadOnlyAdd = checkRenameAdd.Checked
        _regAllValuesTemp.PreferID3 = checkPreferID3.Checked
        ' Load sets SelectedIndex with FindStringExact, which gives -1 when the stored format is
        ' not one of the four Designer items; the stored format is then kept.
        If comboboxDateFormat.SelectedIndex > -1 Then _regAllValuesTemp.DateFormat = CType(comboboxDateFormat.Items.Item(comboboxDateFormat.SelectedIndex), String)

    End Sub


    ' Event Handlers *************************************************************************************************************
    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        ' The dialog closes only when validation passed. On failure the message has already been
        ' shown and the user stays on the form to correct it.
        If (SaveDatabaseInformation()) = True Then
            SaveOtherInformation()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        ' Cancel cannot undo an earlier Apply, so it returns OK in that case and the caller sees
        ' that settings changed.
        If _bApplyDone Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sDirectory As String

        ' Arrays are references, so _sServiceDirectories starts as the same array as the settings.
        ' Add and delete both build new arrays with ReDim, so the settings' array only changes
        ' when SaveOtherInformation assigns it.
        If IsNothing(_regAllValuesTemp.ServiceDirectories) Then
            buttonDeleteServiceDirectory.Enabled = False
        Else
            For Each sDirectory In _regAllValuesTemp.ServiceDirectories
                listviewServiceDirectories.Items.Add(sDirectory)
            Next
            _sServiceDirectories = _regAllValuesTemp.ServiceDirectories
        End If

        'Database Settings
        If _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbAccess Then
            textboxDatabasePath.Text = _regAllValuesTemp.DatabasePath
            textboxDatabaseName.Text = _regAllValuesTemp.DatabaseName
        ElseIf _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbSQLServer Then
            If _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authSQL Then
                textboxSQLUserId.Text = _regAllValuesTemp.SQLUserID
                textboxSQLPassword.Text = _regAllValuesTemp.SQLUserPassword
            End If
            textboxSQLServerName.Text = _regAllValuesTemp.SQLServerName
            ' A stored empty directory is replaced by a default data directory so database
            ' creation has a location to use.
            If _regAllValuesTemp.SQLDirectory.Length = 0 Then
                textboxSQLDirectory.Text = "C:\Program Files\Microsoft SQL Server\MSSQL\Data\"
            Else
                textboxSQLDirectory.Text = _regAllValuesTemp.SQLDirectory
            End If
        End If

        'Other options
        checkMP3Extension.Checked = _regAllValuesTemp.MP3Extension
        tooltipOptions.SetToolTip(checkMP3Extension, "Recommended. When set to false some non MP3 file may be picked up in renaming or cataloging.")
        checkLogging.CheckState = _regAllValuesTemp.Logging
        tooltipOptions.SetToolTip(checkLogging, "Checked: full logging. Dim checked: error logging. Unchecked: disables logging.")
        checkPreviewMode.Checked = _regAllValuesTemp.EnablePreview
        checkEnableUndo.Checked = _regAllValuesTemp.EnableUndo
        checkRenameReadOnly.Checked = _regAllValuesTemp.EnableRenameReadOnly
        checkRenameRemove.Checked = _regAllValuesTemp.EnableReadOnlyRemove
        checkRenameAdd.Checked = _regAllValuesTemp.EnableReadOnlyAdd
        checkPreferID3.Checked = _regAllValuesTemp.PreferID3
        ' FindStringExact matches the whole item text, ignoring case.
        comboboxDateFormat.SelectedIndex = comboboxDateFormat.FindStringExact(_regAllValuesTemp.DateFormat)

        ' The service tab is offered only on the Win32NT platform and is hidden and disabled
        ' elsewhere.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            tabService.Enabled = True
            tabService.Visible = True
        Else
            tabService.Enabled = False
            tabService.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Clicking a tab checks the matching option button. The two option Click handlers below do the
    ''' reverse, so tab and option always show the same database type whichever one the user uses.
    ''' </summary>
    Private Sub tabDatabaseTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabDatabaseTypes.Click
        Dim controlTab As TabControl = CType(sender, TabControl)

        If controlTab.SelectedTab Is tabSQLServer Then
            optAccess.Checked = False
            optSQLServer.Checked = True
        ElseIf controlTab.SelectedTab Is tabAccess Then
            optSQLServer.Checked = False
            optAccess.Checked = True
        End If
    End Sub

    Private Sub optSQLServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSQLServer.Click
        tabDatabaseTypes.SelectedTab = tabSQLServer
    End Sub

    Private Sub optAccess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAccess.Click
        tabDatabaseTypes.SelectedTab = tabAccess
    End Sub

    ''' <summary>
    ''' These two handlers are where a user's choice of database type reaches _regAllValuesTemp,
    ''' which SaveDatabaseInformation later branches on.
    ''' </summary>
    Private Sub optSQLServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSQLServer.CheckedChanged
        _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbSQLServer
    End Sub

    Private Sub optAccess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAccess.CheckedChanged
        _regAllValuesTemp.SelectedDatabaseType = Core.DatabaseType.dbAccess
    End Sub

    ''' <summary>
    ''' The login boxes are only editable under SQL authentication. Load and the constructor fill
    ''' them only for that type as well.
    ''' </summary>
    Private Sub optWindowsAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWindowsAuthentication.CheckedChanged
        textboxSQLUserId.Enabled = False
        textboxSQLPassword.Enabled = False
        _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authWindows
    End Sub

    Private Sub optSQLAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSQLAuthentication.CheckedChanged
        textboxSQLUserId.Enabled = True
        textboxSQLPassword.Enabled = True
        _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authSQL
    End Sub

    Private Sub buttonBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonBrowse.Click
        Dim dlgSelectFolder As Core.FolderBrowser

        ' The dialog is given this form's handle as its owner. Whatever Browse returns replaces
        ' the directory box as-is; SaveDatabaseInformation normalises its trailing backslash
        ' later.
        dlgSelectFolder = New Core.FolderBrowser(Me.Handle)
        dlgSelectFolder.Title = "Browse for directory..."
        dlgSelectFolder.NewUI = False
        dlgSelectFolder.ShowStatus = False
        textboxDatabasePath.Text = dlgSelectFolder.Browse(Core.FolderBrowser.START_LOCATION.CSIDL_DESKTOP)
    End Sub

    Private Sub buttonApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonApply.Click
        ' Same save sequence as OK, but the form stays open and the flag lets Cancel report OK
        ' afterwards.
        If SaveDatabaseInformation() Then
            SaveOtherInformation()
            _bApplyDone = True
        End If
    End Sub


    Private Sub buttonCreateAccessDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonCreateAccessDatabase.Click
        ' Blank boxes do nothing and show no message. The boxes are used as typed, so the file can
        ' be created before OK or Apply saves them.
        If textboxDatabasePath.Text.Trim.Length > 0 And textboxDatabaseName.Text.Trim.Length > 0 Then
            Dim connection As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & textboxDatabasePath.Text.Trim
            ' Joins directory and file with one backslash. For example, "D:\Data\" and "music.mdb"
            ' give "Data Source=D:\Data\music.mdb".
            connection = connection.TrimEnd(New Char() {"\"c}) & "\" & textboxDatabaseName.Text.Trim
            Try
                Dim adoxCatalog As New Interop.ADOX.Catalog
                ' ADOX Catalog.Create makes the new database file named in the connection string.
                adoxCatalog.Create(connection)

                ' Creates the same eleven columns, in the same order, as the SQL Server Songs
                ' table built by buttonCreateSQLDatabase_Click.
                Dim adoxTable As New Interop.ADOX.Table
                adoxTable.Name = "Songs"
                adoxTable.Columns.Append("FileName", Interop.ADOX.DataTypeEnum.adVarWChar, 255)
                adoxTable.Columns.Append("FileSize", Interop.ADOX.DataTypeEnum.adInteger, 4)
                adoxTable.Columns.Append("BitRate", Interop.ADOX.DataTypeEnum.adInteger, 4)
                adoxTable.Columns.Append("Frequency", Interop.ADOX.DataTypeEnum.adInteger, 4)
                adoxTable.Columns.Append("Mode", Interop.ADOX.DataTypeEnum.adVarWChar, 15)
                adoxTable.Columns.Append("LengthFormatted", Interop.ADOX.DataTypeEnum.adVarWChar, 8)
                adoxTable.Columns.Append("LengthInSeconds", Interop.ADOX.DataTypeEnum.adInteger, 4)
                adoxTable.Columns.Append("Artist", Interop.ADOX.DataTypeEnum.adVarWChar, 255)
                adoxTable.Columns.Append("Title", Interop.ADOX.DataTypeEnum.adVarWChar, 255)
                adoxTable.Columns.Append("Genre", Interop.ADOX.DataTypeEnum.adInteger, 4)
                adoxTable.Columns.Append("Directory", Interop.ADOX.DataTypeEnum.adLongVarWChar, 1024)
                adoxCatalog.Tables.Append(adoxTable)
                MessageBox.Show("Database created successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("Error Message: " & ex.Message, "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub buttonSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSelect.Click
        If openFileDialogSelectAccess.ShowDialog() = DialogResult.OK Then
            ' Splits the chosen file into directory and name. For example, "D:\Data\music.mdb"
            ' gives "D:\Data" and "music.mdb"; the missing trailing backslash is added when saved.
            textboxDatabasePath.Text = IO.Path.GetDirectoryName(openFileDialogSelectAccess.FileName)
            textboxDatabaseName.Text = IO.Path.GetFileName(openFileDialogSelectAccess.FileName)
        End If
    End Sub

    Private Sub buttonCreateSQLDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCreateSQLDatabase.Click
        Dim strDatabase, strCatalog, strCreateTable, strInsertStoredProcedure, strSelectStoredProcedure, strUpdateStoredProcedure, strDeleteStoredProcedure, strConnection As String
        Dim sqlConn As New SqlClient.SqlConnection
        Dim command As New SqlClient.SqlCommand


        ' Without a server name nothing is attempted and no message is shown.
        If textboxSQLServerName.Text.Trim.Length > 0 Then
            If _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authWindows Then
                ' Connects to master because MusicCatalog may not exist yet. Server name, credentials
                ' and data directory are read straight from their text boxes, so a database can be
                ' created before OK or Apply.
                strConnection = "Data Source=" & textboxSQLServerName.Text.Trim & ";Initial Catalog=master;Integrated Security=SSPI;"
            ElseIf _regAllValuesTemp.SelectedAuthenticationType = Core.AuthenticationType.authSQL Then
                strConnection = "Data Source=" & textboxSQLServerName.Text.Trim & ";Initial Catalog=master;User ID=" & textboxSQLUserId.Text.Trim & ";Password=" & textboxSQLPassword.Text.Trim & ";"
            End If
            ' Drops any existing MusicCatalog first, so running this again replaces that database
            ' and all its rows with an empty one.
            strDatabase = "IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'MusicCatalog')" & Environment.NewLine & vbTab & "DROP DATABASE [MusicCatalog]"
            ' Places the data and log files in the typed directory. The backslash is trimmed and
            ' then added again, and single quotes are doubled so a path containing an apostrophe
            ' stays inside the N'...' literal. For example, "C:\Data\" gives
            ' "C:\Data\MusicCatalog_Data.MDF".
            strCatalog = "CREATE DATABASE [MusicCatalog] ON" & _
            "(NAME = N'MusicCatalog_Data', " & _
            "FILENAME = N'" & textboxSQLDirectory.Text.TrimEnd(New Char() {"\"c}).Replace("'", "''") & "\MusicCatalog_Data.MDF', " & _
            "SIZE = 1, " & _
            "FILEGROWTH = 10%) " & _
            "LOG ON " & _
            "(NAME = N'MusicCatalog_Log', " & _
            "FILENAME = N'" & textboxSQLDirectory.Text.Trim(New Char() {"\"c}).Replace("'", "''") & "\MusicCatalog_Log.LDF', " & _
            "SIZE = 1," & _
            "FILEGROWTH = 10%)"
            ' Column order must stay in step with the VALUES list in sp_InsertSong, which inserts
            ' by position with no column list. buttonCreateAccessDatabase_Click builds the Access
            ' table in the same order.
            strCreateTable = "CREATE TABLE [Songs] ([FileName] [nvarchar] (255) NULL ,[FileSize] [bigint] NULL ,[BitRate] [int] NULL ,[Frequency] [int] NULL ,[Mode] [nvarchar] (15) NULL ,[LengthFormatted] [nvarchar] (8) NULL ,[LengthInSeconds] [int] NULL ,[Artist] [nvarchar] (255) NULL ,[Title] [nvarchar] (255) NULL ,[Genre] [int] NULL ,[Directory] [nvarchar] (1024) NULL) ON [PRIMARY]"

            strInsertStoredProcedure = "CREATE PROCEDURE sp_InsertSong " & _
            Environment.NewLine & "@sFileName" & vbTab & vbTab & "nvarchar(255), " & Environment.NewLine & _
            "@lFileSize" & vbTab & vbTab & "bigint, " & Environment.NewLine & _
            "@iBitRate" & vbTab & vbTab & "int, " & Environment.NewLine & _
            "@iFrequency" & vbTab & vbTab & "int, " & Environment.NewLine & _
            "@sMode" & vbTab & vbTab & vbTab & "nvarchar(15), " & Environment.NewLine & _
            "@sLengthFormatted" & vbTab & "nvarchar(8), " & Environment.NewLine & _
            "@iLengthInSeconds" & vbTab & "int, " & Environment.NewLine & _
            "@sArtist" & vbTab & vbTab & "nvarchar(255), " & Environment.NewLine & _
            "@sTitle" & vbTab & vbTab & "nvarchar(255), " & Environment.NewLine & _
            "@iGenre" & vbTab & vbTab & "int, " & Environment.NewLine & _
            "@sDirectory" & vbTab & "nvarchar(1024) " & Environment.NewLine & _
            "AS " & Environment.NewLine & _
            "BEGIN " & Environment.NewLine & _
            "INSERT INTO Songs VALUES (@sFileName, @lFileSize, @iBitRate, @iFrequency, @sMode, @sLengthFormatted, @iLengthInSeconds, @sArtist, @sTitle, @iGenre, @sDirectory) " & Environment.NewLine & _
            "END" & Environment.NewLine

            ' Returns every song ordered by FileName ascending.
            strSelectStoredProcedure = "CREATE PROCEDURE sp_SelectSongs AS BEGIN " & Environment.NewLine & _
            "SELECT * FROM Songs ORDER BY FileName ASC " & Environment.NewLine & _
            "END" & Environment.NewLine

            ' Locates rows by matching all ten columns other than FileName and sets their
            ' FileName. A caller renaming a file therefore passes the row's current values with
            ' the new name, and every row matching those values is changed.
            strUpdateStoredProcedure = "CREATE PROCEDURE sp_UpdateSong" & Environment.NewLine & _
            "@sFileName" & vbTab & vbTab & "nvarchar(255), " & Environment.NewLine & _
            "@lFileSize" & vbTab & vbTab & "bigint, " & Environment.NewLine & _
            "@iBitRate" & vbTab & vbTab & "int, " & Environment.NewLine & _
            "@iFrequency" & vbTab & vbTab & "int, " & Environment.NewLine & _
            "@sMode" & vbTab & vbTab & vbTab & "nvarchar(15), " & Environment.NewLine & _
            "@sLengthFormatted" & vbTab & "nvarchar(8), " & Environment.NewLine & _
            "@iLengthInSeconds" & vbTab & "int, " & Environment.NewLine & _
            "@sArtist" & vbTab & vbTab & "nvarchar(255), " & Environment.NewLine & _
            "@sTitle" & vbTab & vbTab & "nvarchar(255), " & Environment.NewLine & _
            "@iGenre" & vbTab & vbTab & "int, " & Environment.NewLine & _
            "@sDirectory" & vbTab & "nvarchar(1024) " & Environment.NewLine & _
            "AS " & Environment.NewLine & _
            "BEGIN " & Environment.NewLine & _
            "UPDATE Songs SET FileName = @sFileName WHERE FileSize = @lFileSize AND BitRate = @iBitRate AND Frequency = @iFrequency AND Mode = @sMode AND LengthFormatted = @sLengthFormatted AND LengthInSeconds = @iLengthInSeconds AND Artist = @sArtist AND Title = @sTitle AND Genre = @iGenre AND Directory = @sDirectory " & Environment.NewLine & _
            "END" & Environment.NewLine

            ' Removes every row whose FileName equals the parameter. Rows in different directories
            ' with the same file name are all deleted.
            strDeleteStoredProcedure = "CREATE PROCEDURE sp_DeleteSong " & Environment.NewLine & _
            "@sFileName" & vbTab & "nvarchar(255)" & Environment.NewLine & _
            "AS " & Environment.NewLine & _
            "BEGIN " & Environment.NewLine & _
            "DELETE FROM Songs WHERE FileName = @sFileName " & Environment.NewLine & _
            "END" & Environment.NewLine


            ' Each statement runs as its own command because SQL Server requires CREATE PROCEDURE
            ' to be the first statement in its batch. The drop and create run against master, and
            ' the table and procedures run only after ChangeDatabase switches to the new database.
            Try
                sqlConn.ConnectionString = strConnection
                sqlConn.Open()
                command.Connection = sqlConn

                command.CommandText = strDatabase
                command.ExecuteNonQuery()

                command.CommandText = strCatalog
                command.ExecuteNonQuery()
                sqlConn.ChangeDatabase("MusicCatalog")
                command.CommandText = strCreateTable
                command.ExecuteNonQuery()

                command.CommandText = strInsertStoredProcedure
                command.ExecuteNonQuery()

                command.CommandText = strSelectStoredProcedure
                command.ExecuteNonQuery()

                command.CommandText = strUpdateStoredProcedure
                command.ExecuteNonQuery()

                command.CommandText = strDeleteStoredProcedure
                command.ExecuteNonQuery()

                sqlConn.Close()
                MessageBox.Show("Database created successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As SqlClient.SqlException
                MessageBox.Show("Error Message: " & ex.Message, "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If sqlConn.State = ConnectionState.Open Then
                    sqlConn.Close()
                End If
            End Try
        End If
    End Sub

    Private Sub buttonAddServiceDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAddServiceDirectory.Click
        Dim dlgSelectService As Core.FolderBrowser
        Dim iLength As Integer
        Dim sServiceDirectory As String

        dlgSelectService = New Core.FolderBrowser(Me.Handle)
        dlgSelectService.Title = "Browse for directory..."
        dlgSelectService.NewUI = False
        dlgSelectService.ShowStatus = False

        ' iLength is the current entry count, which is also the index the new entry gets.
        If (_sServiceDirectories Is Nothing) Then
            iLength = 0
        Else
            iLength = _sServiceDirectories.GetUpperBound(0) + 1
        End If

        sServiceDirectory = dlgSelectService.Browse(Core.FolderBrowser.START_LOCATION.CSIDL_DESKTOP)
        ' A blank or whitespace result adds nothing.
        If sServiceDirectory.Trim.Length > 0 Then
            ' ReDim Preserve makes a new array one longer with the old entries copied. For
            ' example, with two entries the upper bound becomes 2 and the new directory goes into
            ' index 2, matching the list view row appended next.
            ReDim Preserve _sServiceDirectories(iLength)
            _sServiceDirectories(iLength) = sServiceDirectory
            listviewServiceDirectories.Items.Add(_sServiceDirectories(iLength))
            buttonDeleteServiceDirectory.Enabled = True
        End If
    End Sub

    Private Sub buttonDeleteServiceDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonDeleteServiceDirectory.Click
        Dim i, j, iIndex, iUbound As Integer, sCopyDirectories() As String

        If listviewServiceDirectories.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        j = 0
        ' Only the first selected row is removed, even when several are selected.
        iIndex = listviewServiceDirectories.SelectedIndices.Item(0)
        iUbound = _sServiceDirectories.GetUpperBound(0)

        ' Takes a copy first, because the ReDim below replaces _sServiceDirectories with an empty,
        ' shorter array.
        ReDim sCopyDirectories(iUbound)
        _sServiceDirectories.CopyTo(sCopyDirectories, 0)
        ' Rebuilds without the chosen index. For example, [A, B, C] with index 1 gives upper bound
        ' 1 and copies A then C. Removing the last entry leaves Nothing and disables the delete
        ' button, the same state Load sets for an empty list.
        If (iUbound - 1) > -1 Then
            ReDim _sServiceDirectories(iUbound - 1)
            For i = 0 To iUbound
                If i <> iIndex Then
                    _sServiceDirectories(j) = sCopyDirectories(i)
                    j = j + 1
                End If
            Next
        Else
            _sServiceDirectories = Nothing
            buttonDeleteServiceDirectory.Enabled = False
        End If
        ' Removes the list view row at the same index so the rows and the array stay in step.
        listviewServiceDirectories.Items.RemoveAt(iIndex)
    End Sub

End Class 'frmOptions
