''' <summary>
''' The trial count of the rename jobs: each batch counts once.
''' </summary>
Public Class TrialTests

    ''' <summary>
    ''' Presses RENAME! on the shown form and waits until the walk has finished.
    ''' </summary>
    Friend Shared Sub PressRename(ByVal frm As frmMain, ByVal sFolder As String)
        frm.textboxSourceRenameDirectory.Text = sFolder
        frm.buttonRename.PerformClick()
        WaitFor(Function() frm.buttonRename.Enabled)
    End Sub

    ''' <summary>
    ''' Lets the form work until the walk it started on the thread pool is done.
    ''' </summary>
    Friend Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim dtUntil As DateTime = DateTime.Now.AddSeconds(30)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until done() Or DateTime.Now > dtUntil
    End Sub

    <Fact>
    Public Sub TwoBatchesAreEachCountedOnce()
        Dim frm As frmMain = RenameTests.NewMainForm(False)
        frm.checkboxRecurseRename.Checked = False
        frm.Show()
        Dim sFolder As String = NewFolder()
        Environment.CurrentDirectory = sFolder
        WriteMp3(sFolder, "01 - abba - waterloo.mp3")
        WriteMp3(sFolder, "02 - abba - fernando.mp3")
        PressRename(frm, sFolder)
        sFolder = NewFolder()
        For i As Integer = 1 To 3
            WriteMp3(sFolder, "0" & i & " - queen - song " & i & ".mp3")
        Next
        PressRename(frm, sFolder)

        Assert.Equal("TRIAL VERSION: 195 renames left", frm.lblTrialInfo.Text)
        frm.Dispose()
    End Sub

End Class
