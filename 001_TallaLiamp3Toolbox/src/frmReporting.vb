''' <summary>
''' Collects a title and description and sends them to a web service, as a bug report with a
''' severity or as a suggestion, depending on the constructor flag. Load builds the service proxy,
''' starts its Init on a thread-pool thread, and for suggestions hides the severity row and shrinks
''' the form. OK reads the serial number from the owning frmMain, so the dialog must be shown with
''' that owner. The form closes with OK only after the service call returns.
''' </summary>
Public Class frmReporting

    Public Sub New(ByVal bBugReport As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _bIsBugReport = bBugReport

    End Sub

    ''' <summary>
    ''' Created in Load, so the OK handler relies on Load having run first.
    ''' </summary>
    Private _wsBugReporting As BugReportingWS.TallaLiaWebServices

    Private _bIsBugReport As Boolean

    Private Sub buttonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOk.Click

        Dim frmParent As frmMain
        frmParent = CType(Me.Owner, frmMain)

        ' Both fields are trimmed, so text made only of spaces counts as empty and is rejected.
        If Me.textboxTitle.Text.Trim.Length > 0 _
                        And Me.textboxDescription.Text.Trim.Length > 0 Then

            If Me._bIsBugReport Then

                ' -1 means no severity has been picked; the combo's displayed text is what gets
                ' sent.
                If Me.comboSeverity.SelectedIndex > -1 Then

                    Me._wsBugReporting.ReportBug(frmParent.RegistryInfo.SerialNumber, Me.comboSeverity.Text, Me.textboxTitle.Text.Trim, Me.textboxDescription.Text.Trim)

                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    MessageBox.Show("Please enter a severity!", "Information Please!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                Me._wsBugReporting.ReportSuggestion(frmParent.RegistryInfo.SerialNumber, Me.textboxTitle.Text.Trim, Me.textboxDescription.Text.Trim)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Else
            MessageBox.Show("Please enter some text into both fields!", "Information Please!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    Private Sub frmReporting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me._wsBugReporting = New BugReportingWS.TallaLiaWebServices
        Me._wsBugReporting.Credentials = New System.Net.NetworkCredential("<username>", "<password>")

        Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf Me.WaitCallback))

        If Me._bIsBugReport Then
            Me.Text = "Bug Reporting"
        Else
            Me.Text = "Suggestions"

            Me.labelSeverity.Visible = False
            Me.comboSeverity.Visible = False

            ' The description moves up into the hidden severity row so no gap is left above it.
            Me.labelDescription.Top = Me.labelSeverity.Top
            Me.textboxDescription.Top = Me.comboSeverity.Top

            Me.groupReporting.Height = 136
            Me.Height = 206
        End If

    End Sub

    Public Sub WaitCallback(ByVal state As Object)
        ' Init only wakes the service: one out of reach must not end the program from this thread.
        Try
            Me._wsBugReporting.Init()
        Catch
        End Try
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        ' Cancel sends nothing to the service.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
