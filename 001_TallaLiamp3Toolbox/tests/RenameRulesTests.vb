''' <summary>
''' Rules added, edited and deleted through frmRenameRules and frmCustomRename, kept in
''' CustomRename.xml and applied by a rename.
''' </summary>
Public Class RenameRulesTests

    Private Shared Sub AddRule(ByVal rules As frmRenameRules, ByVal sFrom As String, ByVal sTo As String)
        WhenShown(Of frmCustomRename)(Sub(frm)
                                          frm.textboxRenameFrom.Text = sFrom
                                          frm.textboxRenameTo.Text = sTo
                                          frm.optAllPossibilityRename.Checked = True
                                          frm.buttonOK.PerformClick()
                                      End Sub)
        rules.buttonCustomRenameAdd.PerformClick()
    End Sub

    Private Shared Sub SelectRule(ByVal rules As frmRenameRules, ByVal iRow As Integer)
        rules.listviewCustomRename.SelectedIndices.Clear()
        rules.listviewCustomRename.Items(iRow).Selected = True
    End Sub

    ''' <summary>
    ''' Opens Tools > Rename Rules on frmMain, runs edit on the dialog, then presses OK.
    ''' </summary>
    Private Shared Sub EditRules(ByVal frm As frmMain, ByVal edit As Action(Of frmRenameRules))
        WhenShown(Of frmRenameRules)(Sub(rules)
                                         edit(rules)
                                         rules.buttonOK.PerformClick()
                                     End Sub)
        frm.menuToolsRenaming.PerformClick()
    End Sub

    <Fact>
    Public Sub EditAndDeleteWorkOnTheSelectedRule()
        Dim sXml As String = Path.Combine(NewFolder(), "CustomRename.xml")
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        Dim asShown As String() = Nothing

        EditRules(frm, Sub(rules)
                           AddRule(rules, "feat", "ft")
                           AddRule(rules, "live", "Live")
                           SelectRule(rules, 0)
                           WhenShown(Of frmCustomRename)(Sub(edit)
                                                             edit.textboxRenameTo.Text = "featuring"
                                                             edit.buttonOK.PerformClick()
                                                         End Sub)
                           rules.buttonCustomRenameEdit.PerformClick()
                           Assert.Equal("featuring", rules.listviewCustomRename.Items(0).SubItems(1).Text)
                           Assert.Equal("Live", rules.listviewCustomRename.Items(1).SubItems(1).Text)
                           SelectRule(rules, 0)
                           rules.buttonCustomRenameDelete.PerformClick()
                           asShown = rules.listviewCustomRename.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
                       End Sub)
        CallPrivate(frm, "SaveXMLRenameOptions", sXml)

        Assert.Equal(New String() {"live"}, asShown)
        Dim xml As XElement = XElement.Load(sXml)
        Assert.Equal("1", xml.Element("StringReplacement").Element("NumElements").Value)
        Assert.Equal(New String() {"live"}, xml.Descendants("From").Select(Function(e) e.Value).ToArray())
        Assert.Equal("Live", xml.Descendants("To").Single().Value)
    End Sub

    ''' <summary>
    ''' Renames a tagged "the beatles - let it be" in a new folder with frm's rules.
    ''' </summary>
    Private Shared Function RenameWithRules(ByVal frm As frmMain) As String
        Dim sFolder As String = NewFolder()
        ' The rules apply to the values that a file's tags give.
        WriteMp3(sFolder, "01 - the beatles - let it be.mp3", "The Beatles", "Let It Be")
        Environment.CurrentDirectory = sFolder
        RenameTests.WalkFolder(frm, sFolder)
        Return Path.GetFileName(Directory.GetFiles(sFolder, "*.mp3").Single())
    End Function

    <Fact>
    Public Sub ARuleAddedAfterDeletingAllIsApplied()
        Dim sXml As String = Path.Combine(NewFolder(), "CustomRename.xml")
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        EditRules(frm, Sub(rules)
                           AddRule(rules, "feat", "ft")
                           SelectRule(rules, 0)
                           rules.buttonCustomRenameDelete.PerformClick()
                       End Sub)
        EditRules(frm, Sub(rules) AddRule(rules, "beatles", "Rolling Stones"))

        Assert.Equal("The Rolling Stones - 01 - Let It Be.mp3", RenameWithRules(frm))

        ' After a restart, from CustomRename.xml.
        CallPrivate(frm, "SaveXMLRenameOptions", sXml)
        Dim frmRestarted As frmMain = RenameTests.NewMainForm(False)
        CallPrivate(frmRestarted, "LoadXMLRenameOptions", sXml)
        Assert.Equal("The Rolling Stones - 01 - Let It Be.mp3", RenameWithRules(frmRestarted))
    End Sub

End Class
