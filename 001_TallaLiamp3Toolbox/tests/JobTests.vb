''' <summary>
''' One test a job, behind the licence check, through frmMain's menus and buttons and the dialogs
''' they open.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Presses the default button of Mono's file or folder dialog with that title.
    ''' </summary>
    Private Shared Sub AcceptFileDialog(ByVal sTitle As String)
        WhenShown(Of Form)(Sub(dialog) dialog.AcceptButton.PerformClick(), sTitle)
    End Sub

    <Fact>
    Public Sub PreviewListsTheNewNamesAndRenamesTheCheckedFile()
        Dim sFolder As String = NewFolder()
        WriteMp3(sFolder, "01 - the beatles - let it be.mp3")
        WriteMp3(sFolder, "02 - queen - innuendo.mp3")
        Environment.CurrentDirectory = sFolder
        Dim frm As frmMain = RenameTests.NewMainForm(True)
        Dim asRows As String() = Nothing
        WhenShown(Of frmPreviewUndo)(Sub(preview)
                                         Dim rows = preview.listviewRename.Items.Cast(Of ListViewItem)
                                         asRows = rows.Select(Function(row) Path.GetFileName(row.SubItems(0).Text) & " > " & Path.GetFileName(row.SubItems(1).Text)).OrderBy(Function(s) s).ToArray()
                                         rows.First(Function(row) row.Text.Contains("beatles")).Checked = True
                                         preview.buttonOK.PerformClick()
                                     End Sub)
        RenameTests.WalkFolder(frm, sFolder)

        Assert.Equal({"01 - the beatles - let it be.mp3 > The Beatles - 01 - Let It Be.mp3", "02 - queen - innuendo.mp3 > Queen - 02 - Innuendo.mp3"}, asRows)
        Assert.Equal({"02 - queen - innuendo.mp3", "The Beatles - 01 - Let It Be.mp3"}, Directory.GetFiles(sFolder, "*.mp3").Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))
        Dim undo As XElement = XElement.Load(Directory.GetFiles(sFolder, "*.undo").Single())
        Assert.Equal({"01 - the beatles - let it be.mp3"}, undo.Descendants("From").Select(Function(e) Path.GetFileName(e.Value)))
        Assert.Equal("TRIAL VERSION: 199 renames left", frm.lblTrialInfo.Text)
    End Sub

    <Fact>
    Public Sub UndoRenamesBackAndRestoresTheTags()
        Dim sFolder As String = NewFolder()
        WriteMp3(sFolder, "queen - bijou.mp3", "queen", "bijou", "innuendo")
        WriteMp3(sFolder, "01 - the beatles - let it be.mp3")
        Environment.CurrentDirectory = sFolder
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        RenameTests.WalkFolder(frm, sFolder)
        Assert.Equal("Queen", ReadTag(Path.Combine(sFolder, "Queen - Bijou.mp3")).Artist)

        frm.openfiledialogOpenUndo.FileName = Directory.GetFiles(sFolder, "*.undo").Single()
        AcceptFileDialog("Open")
        WhenShown(Of frmPreviewUndo)(Sub(undo)
                                         For Each item As ListViewItem In undo.listviewRename.Items
                                             item.Checked = True
                                         Next
                                         undo.buttonOK.PerformClick()
                                     End Sub)
        frm.menuFileOpenUndo.PerformClick()

        Dim oTag = ReadTag(Path.Combine(sFolder, "queen - bijou.mp3"))
        Assert.Equal({"queen", "bijou", "innuendo"}, {oTag.Artist, oTag.Title, oTag.Album})
        Dim sUntagged As String = Path.Combine(sFolder, "01 - the beatles - let it be.mp3")
        Assert.True(File.Exists(sUntagged))
        Assert.False(ReadTag(sUntagged).HasV1Tag)
    End Sub

    <Fact>
    Public Sub TheRuleGeneratorBuildsAFormat()
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        Dim sCleared As String = Nothing
        Dim asFormats As String() = Nothing
        WhenShown(Of frmRenameRules)(Sub(rules)
                                         WhenShown(Of frmRegExGenerator)(Sub(generator)
                                                                             generator.buttonTrackNo.PerformClick()
                                                                             generator.buttonClear.PerformClick()
                                                                             sCleared = generator.textboxFormat.Text & generator.buttonUndo.Enabled
                                                                             generator.buttonArtist.PerformClick()
                                                                             generator.buttonSeperatorDash.PerformClick()
                                                                             generator.textboxCustomText.Text = "Live "
                                                                             generator.buttonCustomText.PerformClick()
                                                                             generator.buttonAlbum.PerformClick()
                                                                             generator.buttonUndo.PerformClick()
                                                                             generator.buttonDate.PerformClick()
                                                                             generator.buttonOK.PerformClick()
                                                                         End Sub)
                                         rules.tabRenameRules.SelectedTab = rules.tabFileNamingTo
                                         rules.buttonAddRenameTo.PerformClick()
                                         asFormats = rules.listviewRenameTo.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
                                         rules.buttonOK.PerformClick()
                                     End Sub)
        frm.menuToolsRenaming.PerformClick()

        Assert.Equal("False", sCleared)
        Assert.Equal({"%ARTIST% %-% Live %DATE% "}, asFormats)
    End Sub

    <Fact>
    Public Sub TheLogIsSavedOneLineAnEntry()
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        frm.listboxLog.Items.AddRange({"Preview Mode is DISABLED.", "Files renamed        : 2"})
        frm.savefiledialogLog.FileName = Path.Combine(NewFolder(), "toolbox.log")
        AcceptFileDialog("Save As")
        frm.menuFileSaveLog.PerformClick()

        Assert.Equal({"Preview Mode is DISABLED.", "Files renamed        : 2"}, File.ReadAllLines(frm.savefiledialogLog.FileName))
    End Sub

    ''' <summary>
    ''' Help > Report Bug or Provide Suggestion, filled in by fill, then OK; returns the messages
    ''' that refused it.
    ''' </summary>
    Private Shared Function Report(ByVal menu As MenuItem, ByVal fill As Action(Of frmReporting)) As List(Of String)
        Dim asMessages As List(Of String) = WhenMessageShown("Information Please!")
        WhenShown(Of frmReporting)(Sub(reporting)
                                       fill(reporting)
                                       reporting.buttonOk.PerformClick()
                                       If reporting.Visible Then reporting.buttonCancel.PerformClick()
                                   End Sub)
        menu.PerformClick()
        Return asMessages
    End Function

    <Fact>
    Public Sub BugsAndSuggestionsReachTheBugReportService()
        Dim sReports As String = Environment.GetEnvironmentVariable("TOOLBOX_REPORTS")
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        frm.RegistryInfo.SerialNumber = "SERIAL-1"

        Assert.Equal({"Please enter some text into both fields!"}, Report(frm.menuHelpReportBug, Sub(r) r.textboxDescription.Text = "It crashed."))
        Assert.Equal({"Please enter a severity!"}, Report(frm.menuHelpReportBug, Sub(r)
                                                                                    r.textboxTitle.Text = "Crash"
                                                                                    r.textboxDescription.Text = "It crashed."
                                                                                End Sub))
        Report(frm.menuHelpReportBug, Sub(r)
                                          r.textboxTitle.Text = " Crash "
                                          r.textboxDescription.Text = "It crashed."
                                          r.comboSeverity.SelectedIndex = 3
                                      End Sub)
        Report(frm.menuHelpProvideSuggestion, Sub(r)
                                                  r.textboxTitle.Text = "Idea"
                                                  r.textboxDescription.Text = "More formats."
                                              End Sub)

        Assert.Equal({"ReportBug" & vbTab & "SERIAL-1" & vbTab & "Serious" & vbTab & "Crash" & vbTab & "It crashed.",
                      "ReportSuggestion" & vbTab & "SERIAL-1" & vbTab & vbTab & "Idea" & vbTab & "More formats."},
                     File.ReadAllLines(sReports).Skip(File.ReadAllLines(sReports).Length - 2))
    End Sub

    <Fact>
    Public Sub AboutAndTheFolderBrowserOpenAndClose()
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        frm.Show()
        Dim sAbout As String = Nothing
        WhenShown(Of frmAbout)(Sub(about)
                                   sAbout = about.labelProduct.Text & "|" & about.labelVersion.Text
                                   about.buttonOK.PerformClick()
                               End Sub)
        frm.menuHelpAbout.PerformClick()
        frm.textboxSourceRenameDirectory.Text = "/previous"
        WhenShown(Of Form)(Sub(browser) browser.CancelButton.PerformClick(), "Browse For Folder")
        frm.buttonSourceDirectoryRename.PerformClick()

        Assert.Equal("Soundware mp3Toolbox|Version 1.0.0", sAbout)
        Assert.Equal("", frm.textboxSourceRenameDirectory.Text)
        frm.Dispose()
    End Sub

End Class
