Imports Microsoft.Win32

''' <summary>
''' Settings kept in the registry (Mono keeps it in the folder MONO_REGISTRY_PATH names), with the
''' SQL password encrypted.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsComeBackFromTheRegistryWithThePasswordEncrypted()
        ' The values include backslashes, a server name with a port, an Indeterminate check state
        ' and untidy service directories, to check that each one survives a save and a load.
        Dim reg As New RegistryOperations With {
            .SelectedDatabaseType = DatabaseType.dbAccess, .SelectedAuthenticationType = AuthenticationType.authSQL,
            .DatabasePath = "/data\", .DatabaseName = "music.mdb", .SQLUserID = "sa", .SQLUserPassword = "s3cret",
            .SQLServerName = "127.0.0.1,1433", .EnablePreview = False, .EnableReadOnlyAdd = True, .PreferID3 = False,
            .Logging = CheckState.Indeterminate, .DateFormat = "DD.MM.YYYY", .EmailAddress = "a@example.org",
            .ServiceDirectories = {"/music\\", "/mp3", "\"}}
        reg.SaveRegistryValues()

        Dim loaded As New RegistryOperations
        loaded.LoadRegistryValues()

        Assert.Equal(New Object() {DatabaseType.dbAccess, AuthenticationType.authSQL, "/data\", "music.mdb", "sa", "s3cret", "127.0.0.1,1433", False, True, False, CheckState.Indeterminate, "DD.MM.YYYY", "a@example.org"},
                     New Object() {loaded.SelectedDatabaseType, loaded.SelectedAuthenticationType, loaded.DatabasePath, loaded.DatabaseName, loaded.SQLUserID, loaded.SQLUserPassword, loaded.SQLServerName, loaded.EnablePreview, loaded.EnableReadOnlyAdd, loaded.PreferID3, loaded.Logging, loaded.DateFormat, loaded.EmailAddress})
        ' Each service directory comes back with exactly one trailing backslash: "/music\\" loses
        ' its extra one, "/mp3" gains one, and the bare "\" is dropped.
        Assert.Equal({"/music\", "/mp3\"}, loaded.ServiceDirectories)
        Dim sStored As String = CStr(Registry.CurrentUser.OpenSubKey("SOFTWARE\TallaLia\mp3Toolbox\Database Information").GetValue("SQLUserPassword"))
        ' The stored password is upper-case hex in whole runs of 32 digits, that is 16-byte
        ' blocks, so the plain text is not what is stored.
        Assert.Matches("^([0-9A-F]{32})+$", sStored)
    End Sub

    <Fact>
    Public Sub AnEmptyRegistryKeepsTheDefaults()
        ' Passing False lets the delete go ahead when the key is already missing, so
        ' LoadRegistryValues finds nothing and must keep the defaults.
        Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\TallaLia", False)
        Dim reg As New RegistryOperations
        reg.LoadRegistryValues()

        Assert.Equal(New Object() {DatabaseType.dbSQLServer, AuthenticationType.authWindows, True, True, True, "MM.DD.YYYY", ""},
                     New Object() {reg.SelectedDatabaseType, reg.SelectedAuthenticationType, reg.MP3Extension, reg.EnablePreview, reg.PreferID3, reg.DateFormat, reg.CustomRenameTypePath})
    End Sub

    <Fact>
    Public Sub EncryptionNeedsBothPhrasesBack()
        Dim provider As New StringEncryptionProvider
        Dim sHex As String = provider.EncryptString("pässword", "phrase", "vector")

        ' The non-ASCII "ä" checks that the text encoding survives the round trip; a wrong key
        ' phrase, tested next, must throw rather than return other text.
        Assert.Equal("pässword", provider.DecryptString(sHex, "phrase", "vector"))
        Assert.ThrowsAny(Of Exception)(Function() provider.DecryptString(sHex, "other", "vector"))
        ' Without an IV phrase, the IV is that of an empty one.
        Assert.Equal("pässword", provider.DecryptString(provider.EncryptString("pässword", "phrase"), "phrase", ""))
    End Sub

End Class
