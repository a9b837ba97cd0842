''' <summary>
''' Tools > Options, the service folders, and the settings saved at exit.
''' </summary>
Public Class OptionsTests

    Private Shared Function MainWithServer() As frmMain
        Dim frm As frmMain = RenameTests.NewMainForm(True)
        frm.RegistryInfo.SQLServerName = "127.0.0.1,1433"
        Return frm
    End Function

    Private Shared Sub EditOptions(ByVal frm As frmMain, ByVal edit As Action(Of frmOptions))
        WhenShown(Of frmOptions)(edit)
        frm.menuToolsOptions.PerformClick()
    End Sub

    <Fact>
    Public Sub ApplyAndOkKeepTheChoicesAndCancelDropsTheRest()
        Dim frm As frmMain = MainWithServer()
        EditOptions(frm, Sub(options)
                             options.checkPreviewMode.Checked = False
                             options.checkLogging.CheckState = CheckState.Indeterminate
                             options.comboboxDateFormat.SelectedIndex = options.comboboxDateFormat.FindStringExact("YYYY.MM.DD")
                             options.buttonApply.PerformClick()
                             options.checkEnableUndo.Checked = False
                             options.buttonCancel.PerformClick()
                         End Sub)
        EditOptions(frm, Sub(options)
                             options.checkPreferID3.Checked = False
                             options.buttonOK.PerformClick()
                         End Sub)

        Dim reg As RegistryOperations = frm.RegistryInfo
        Assert.Equal(New Object() {False, CheckState.Indeterminate, "YYYY.MM.DD", True, False},
                     New Object() {reg.EnablePreview, reg.Logging, reg.DateFormat, reg.EnableUndo, reg.PreferID3})

        ' OK refuses SQL authentication without a user and keeps the dialog open; a stored date
        ' format that is none of the list's is kept.
        reg.DateFormat = ""
        Dim asRefused As List(Of String) = Nothing
        Dim bStillOpen As Boolean
        Dim exSave As Exception = Nothing
        EditOptions(frm, Sub(options)
                             options.optSQLAuthentication.Checked = True
                             asRefused = WhenMessageShown("An Error Occurred")
                             options.buttonOK.PerformClick()
                             bStillOpen = options.Visible
                             options.textboxSQLUserId.Text = "sa"
                             options.textboxSQLPassword.Text = "secret"
                             Try
                                 options.buttonOK.PerformClick()
                             Catch ex As Exception
                                 exSave = ex
                                 options.buttonCancel.PerformClick()
                             End Try
                         End Sub)
        Assert.Equal({"The database user and password must not be empty!"}, asRefused)
        Assert.True(bStillOpen)
        Assert.Null(exSave)
        Assert.Equal(New Object() {"sa", ""}, New Object() {frm.RegistryInfo.SQLUserID, frm.RegistryInfo.DateFormat})
    End Sub

    ''' <summary>
    ''' Chooses the folder at the top of Mono's folder dialog.
    ''' </summary>
    Private Shared Sub ChooseTheTopFolder(ByVal browser As Form)
        Dim tree As TreeView = browser.Controls.OfType(Of TreeView).Single()
        tree.SelectedNode = tree.Nodes(0)
        browser.AcceptButton.PerformClick()
    End Sub

    <Fact>
    Public Sub ServiceFoldersAreAddedDeletedAndKept()
        Dim frm As frmMain = MainWithServer()
        Dim asShown As String() = Nothing
        EditOptions(frm, Sub(options)
                             ' The code enables the service tab on Windows only.
                             options.tabService.Enabled = True
                             options.tabOptions.SelectedTab = options.tabService
                             For i As Integer = 1 To 2
                                 WhenShown(Of Form)(AddressOf ChooseTheTopFolder, "Browse For Folder")
                                 options.buttonAddServiceDirectory.PerformClick()
                             Next
                             options.listviewServiceDirectories.Items(0).Selected = True
                             options.buttonDeleteServiceDirectory.PerformClick()
                             asShown = options.listviewServiceDirectories.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
                             options.buttonOK.PerformClick()
                         End Sub)
        frm.RegistryInfo.SaveRegistryValues()
        Dim reg As New RegistryOperations
        reg.LoadRegistryValues()

        Assert.Equal(1, asShown.Length)
        Assert.Equal({asShown(0).TrimEnd("\"c) & "\"}, reg.ServiceDirectories)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheRulesAndTheSettings()
        Dim frm As frmMain = MainWithServer()
        frm.RegistryInfo.CustomRenameTypePath = Path.Combine(NewFolder(), "CustomRename.xml")
        frm.RegistryInfo.DateFormat = "DD.MM.YYYY"
        frm.Show()
        frm.Close()

        Dim reg As New RegistryOperations
        reg.LoadRegistryValues()
        Assert.Equal("DD.MM.YYYY", reg.DateFormat)
        Assert.Equal("0", XElement.Load(reg.CustomRenameTypePath).Element("StringReplacement").Element("NumElements").Value)
    End Sub

End Class
