Option Strict Off

Partial Public Class frmWebService
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, clicking Ok with an empty serial does nothing, so only the login path remains.
    ''' </summary>
    Private _bUserCreated As Boolean = False
    Private _wsMP3Toolbox As mp3ToolboxWS.TallaLiaWebServices
    Private _iLoginID As Integer

    Public Sub New(ByVal bUserCreated As Boolean)
        MyBase.New()
        InitializeComponent()

        _bUserCreated = bUserCreated
    End Sub

    Public ReadOnly Property LoginID() As Integer
        Get
            Return _iLoginID
        End Get
    End Property

    Private Sub buttonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOk.Click
        ' The dialog must be shown with a frmMain owner, because the login branch reads ProductID
        ' and RegistryInfo from it.
        Dim myMainForm As frmMain = CType(Me.Owner, frmMain)
        ' Are we running the free version of the product?
        If textboxEmail.Text.Trim().Length > 0 And textboxSerial.Text.Trim().Length = 0 And _bUserCreated = False Then
            ' Verify if the user already exists
            If _wsMP3Toolbox.UserExists(textboxEmail.Text) = True Then
                MessageBox.Show("The email address entered already exists!" + Environment.NewLine + "Please enter another email address!", "User Registration Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Clearing the address makes the user type a different one before retrying.
                textboxEmail.Text = ""
            Else
                ' Create a user account
                _wsMP3Toolbox.UserCreateFreeVersion((textboxEmail.Text))
                ' Notify the user to enter email and serial to login
                MessageBox.Show("In a few moments you will receive an email to the address provided." + Environment.NewLine + _
                                "This email will include your serial number. Please copy and paste it" + Environment.NewLine + _
                                "into the serial number box and click Ok when complete. This will" + Environment.NewLine + _
                                "complete your user registration.", _
                                "User Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Blocks a second account request if Ok is clicked again before the serial is
                ' entered.
                _bUserCreated = True
            End If
        ElseIf textboxEmail.Text.Trim().Length > 0 And textboxSerial.Text.Trim().Length > 0 Then
            ' Login to the web service and verify
            _iLoginID = _wsMP3Toolbox.UserLogin(textboxEmail.Text, _
                                                textboxSerial.Text, _
                                                myMainForm.ProductID)
            ' Zero and positive IDs count as a successful login; only negative values are
            ' failures.
            If _iLoginID >= 0 Then
                    MessageBox.Show("Registration successful!", "User Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' update everything and exit
                    myMainForm.RegistryInfo.EmailAddress = textboxEmail.Text.Trim()
                    myMainForm.RegistryInfo.SerialNumber = textboxSerial.Text.Trim()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()

                Else
                    MessageBox.Show("Registration not successful!", "User Registration", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmWebService_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The client must exist before the background Init call is queued and before any button
        ' uses it.
        _wsMP3Toolbox = New mp3ToolboxWS.TallaLiaWebServices()
        _wsMP3Toolbox.Credentials = New System.Net.NetworkCredential("YOUR_WS_USER", "YOUR_WS_PASSWORD")
        ' Start 26 and length 27 cover "View our privacy statement!", the tail of the link label's
        ' text; changing that text means recounting both numbers.
        Me.linkPrivacy.Links.Add(26, 27, "http://www.vendor-site.example/privacy.html")
        ' Start async thread for initing the web service (this will prevent server timeout)
        System.Threading.ThreadPool.QueueUserWorkItem(New System.Threading.WaitCallback(AddressOf WaitCallback))
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so the form opens without waiting for the service.
    ''' </summary>
    Sub WaitCallback(ByVal state As Object)
        ' Init only wakes the service: one out of reach must not end the program from this thread.
        Try
            _wsMP3Toolbox.Init()
        Catch
        End Try
    End Sub

    Private Sub linkPrivacy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPrivacy.LinkClicked
        ' Change the color of the visited link...
        Me.linkPrivacy.Links(Me.linkPrivacy.Links.IndexOf(e.Link)).Visited = True
        ' Start up a browser instance and navigate to the link
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub

End Class
