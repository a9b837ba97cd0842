Imports System.Data.SqlClient

''' <summary>
''' The SQL Server catalog, against the SQL Server stand-in that the test command
''' starts (TOOLBOX_SQL_SERVER holds its server name), and the Access database.
''' </summary>
Public Class CatalogTests

    Private Shared ReadOnly _sServer As String = Environment.GetEnvironmentVariable("TOOLBOX_SQL_SERVER")

    Private Shared Function SqlSettings() As RegistryOperations
        Dim reg As New RegistryOperations
        reg.SelectedDatabaseType = DatabaseType.dbSQLServer
        reg.SelectedAuthenticationType = AuthenticationType.authSQL
        ' A server saved before; the options dialog is given the stand-in's.
        reg.SQLServerName = "127.0.0.1,1433"
        reg.SQLUserID = "sa"
        reg.SQLUserPassword = "secret"
        reg.Logging = CheckState.Checked
        Return reg
    End Function

    ''' <summary>
    ''' Options > Database Options on frmMain: the stand-in's server name typed in, Create, then OK.
    ''' </summary>
    Private Shared Function CreateDatabase(ByVal frm As frmMain) As List(Of String)
        Dim asMessages As List(Of String) = Nothing
        WhenShown(Of frmOptions)(Sub(options)
                                     options.tabOptions.SelectedTab = options.tabCatalog
                                     options.textboxSQLServerName.Text = _sServer
                                     asMessages = WhenMessageShown("Success", "An Error Occurred")
                                     options.buttonCreateSQLDatabase.PerformClick()
                                     options.buttonOK.PerformClick()
                                 End Sub)
        frm.menuToolsOptions.PerformClick()
        Return asMessages
    End Function

    <Fact>
    Public Sub CatalogsAFolderIntoTheCreatedDatabase()
        Dim sFolder As String = NewFolder()
        WriteMp3(sFolder, "b.mp3", "Queen", "Innuendo")
        WriteMp3(sFolder, "a.mp3")
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        frm.RegistryInfo = SqlSettings()
        frm.Show()
        Assert.Equal(New String() {"Database created successfully!"}, CreateDatabase(frm))

        frm.tabControl.SelectedTab = frm.tabMP3Catalog
        frm.textboxSourceCatalogDirectory.Text = sFolder
        frm.buttonCatalog.PerformClick()
        TrialTests.WaitFor(Function() frm.buttonCatalog.Enabled)

        Assert.Contains("Files cataloged: 2", frm.listboxLog.Items.Cast(Of String))
        Dim rows As New List(Of Object())
        Using connection As New SqlConnection("Data Source=" & _sServer & ";Initial Catalog=MusicCatalog;User ID=sa;Password=secret;")
            connection.Open()
            Dim reader As SqlDataReader = New SqlCommand("sp_SelectSongs", connection) With {.CommandType = CommandType.StoredProcedure}.ExecuteReader()
            While reader.Read()
                Dim row(10) As Object
                reader.GetValues(row)
                rows.Add(row)
            End While
        End Using
        Assert.Equal(New Object() {"a.mp3", 8340L, 128, 44100, "Joint Stereo", "0:00", 0, "unknown", "unknown", 255, sFolder & "\"}, rows(0))
        Assert.Equal(New Object() {"Queen", "Innuendo"}, rows(1).Skip(7).Take(2))
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Options > Database Options > Access on frmMain: runs use on the tab, then presses OK, and
    ''' Cancel when OK refuses.
    ''' </summary>
    Private Shared Sub OnAccessTab(ByVal frm As frmMain, ByVal use As Action(Of frmOptions))
        WhenShown(Of frmOptions)(Sub(options)
                                     options.tabOptions.SelectedTab = options.tabCatalog
                                     options.optAccess.PerformClick()
                                     use(options)
                                     options.buttonOK.PerformClick()
                                     If options.Visible Then options.buttonCancel.PerformClick()
                                 End Sub)
        frm.menuToolsOptions.PerformClick()
    End Sub

    <Fact>
    Public Sub AnAccessDatabaseIsCreatedAndAnExistingOneSelected()
        Dim sFolder As String = NewFolder()
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        Dim asMessages As List(Of String) = Nothing
        OnAccessTab(frm, Sub(options)
                             options.textboxDatabasePath.Text = sFolder
                             options.textboxDatabaseName.Text = "music.mdb"
                             asMessages = WhenMessageShown("Success", "An Error Occurred")
                             options.buttonCreateAccessDatabase.PerformClick()
                         End Sub)
        Assert.Equal({"Database created successfully!"}, asMessages)
        Assert.Contains("TABLE Songs", File.ReadAllText(Path.Combine(sFolder, "music.mdb")))

        ' Select splits the chosen file into its folder and name; Create then finds it there.
        frm.RegistryInfo = New RegistryOperations
        OnAccessTab(frm, Sub(options)
                             options.openFileDialogSelectAccess.FileName = Path.Combine(sFolder, "music.mdb")
                             WhenShown(Of Form)(Sub(dialog) dialog.AcceptButton.PerformClick(), "Open")
                             options.buttonSelect.PerformClick()
                             asMessages = WhenMessageShown("Success", "An Error Occurred")
                             options.buttonCreateAccessDatabase.PerformClick()
                         End Sub)
        Assert.Equal({"Error Message: Database already exists."}, asMessages)
        Assert.Equal({sFolder & "\", "music.mdb"}, {frm.RegistryInfo.DatabasePath, frm.RegistryInfo.DatabaseName})
    End Sub

End Class
