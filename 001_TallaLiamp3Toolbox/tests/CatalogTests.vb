Imports System.Data.SqlClient

''' <summary>
''' Jobs 5 and 8: the SQL Server catalog, against the SQL Server stand-in that the test command
''' starts (TOOLBOX_SQL_SERVER holds its server name).
''' </summary>
Public Class CatalogTests

    Private Shared ReadOnly _sServer As String = Environment.GetEnvironmentVariable("TOOLBOX_SQL_SERVER")

    Private Shared Function SqlSettings() As RegistryOperations
        Dim reg As New RegistryOperations
        reg.SelectedDatabaseType = DatabaseType.dbSQLServer
        reg.SelectedAuthenticationType = AuthenticationType.authSQL
        reg.SQLServerName = _sServer
        reg.SQLUserID = "sa"
        reg.SQLUserPassword = "secret"
        reg.Logging = CheckState.Checked
        Return reg
    End Function

    ''' <summary>
    ''' Options > Database Options > Create on frmMain, with its settings.
    ''' </summary>
    Private Shared Function CreateDatabase(ByVal frm As frmMain) As List(Of String)
        Dim asMessages As List(Of String) = Nothing
        WhenShown(Of frmOptions)(Sub(options)
                                     options.tabOptions.SelectedTab = options.tabCatalog
                                     asMessages = WhenMessageShown("Success")
                                     options.buttonCreateSQLDatabase.PerformClick()
                                     options.buttonCancel.PerformClick()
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

End Class
