<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebService
#Region "Windows Form Designer generated code "
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents buttonOk As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.groupRegistration = New System.Windows.Forms.GroupBox
        Me.linkPrivacy = New System.Windows.Forms.LinkLabel
        Me.textboxSerial = New System.Windows.Forms.TextBox
        Me.textboxEmail = New System.Windows.Forms.TextBox
        Me.labelSerial = New System.Windows.Forms.Label
        Me.labelEmail = New System.Windows.Forms.Label
        Me.buttonOk = New System.Windows.Forms.Button
        Me.buttonCancel = New System.Windows.Forms.Button
        Me.groupRegistration.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupRegistration
        '
        Me.groupRegistration.Controls.AddRange(New System.Windows.Forms.Control() {Me.linkPrivacy, Me.textboxSerial, Me.textboxEmail, Me.labelSerial, Me.labelEmail})
        Me.groupRegistration.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupRegistration.Location = New System.Drawing.Point(8, 0)
        Me.groupRegistration.Name = "groupRegistration"
        Me.groupRegistration.Size = New System.Drawing.Size(304, 88)
        Me.groupRegistration.TabIndex = 0
        Me.groupRegistration.TabStop = False
        '
        'linkPrivacy
        '
        Me.linkPrivacy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.linkPrivacy.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.linkPrivacy.Location = New System.Drawing.Point(8, 64)
        Me.linkPrivacy.Name = "linkPrivacy"
        Me.linkPrivacy.Size = New System.Drawing.Size(280, 16)
        Me.linkPrivacy.TabIndex = 4
        Me.linkPrivacy.Text = "Interested about privacy? View our privacy statement!"
        '
        'textboxSerial
        '
        Me.textboxSerial.Location = New System.Drawing.Point(112, 40)
        Me.textboxSerial.MaxLength = 16
        Me.textboxSerial.Name = "textboxSerial"
        Me.textboxSerial.Size = New System.Drawing.Size(176, 20)
        Me.textboxSerial.TabIndex = 3
        Me.textboxSerial.Text = ""
        '
        'textboxEmail
        '
        Me.textboxEmail.Location = New System.Drawing.Point(112, 16)
        Me.textboxEmail.MaxLength = 128
        Me.textboxEmail.Name = "textboxEmail"
        Me.textboxEmail.Size = New System.Drawing.Size(176, 20)
        Me.textboxEmail.TabIndex = 2
        Me.textboxEmail.Text = ""
        '
        'labelSerial
        '
        Me.labelSerial.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelSerial.Location = New System.Drawing.Point(8, 40)
        Me.labelSerial.Name = "labelSerial"
        Me.labelSerial.TabIndex = 1
        Me.labelSerial.Text = "Serial Number:"
        '
        'labelEmail
        '
        Me.labelEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelEmail.Location = New System.Drawing.Point(8, 16)
        Me.labelEmail.Name = "labelEmail"
        Me.labelEmail.TabIndex = 0
        Me.labelEmail.Text = "Email Address:"
        '
        'buttonOk
        '
        Me.buttonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOk.Location = New System.Drawing.Point(152, 96)
        Me.buttonOk.Name = "buttonOk"
        Me.buttonOk.TabIndex = 1
        Me.buttonOk.Text = "Ok"
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(237, 96)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.TabIndex = 2
        Me.buttonCancel.Text = "Cancel"
        '
        'frmWebService
        '
        Me.AcceptButton = Me.buttonOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(320, 128)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonCancel, Me.buttonOk, Me.groupRegistration})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWebService"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "User Registration"
        Me.groupRegistration.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents linkPrivacy As System.Windows.Forms.LinkLabel
    Friend WithEvents textboxEmail As System.Windows.Forms.TextBox
    Friend WithEvents groupRegistration As System.Windows.Forms.GroupBox
    Friend WithEvents labelSerial As System.Windows.Forms.Label
    Friend WithEvents textboxSerial As System.Windows.Forms.TextBox
    Friend WithEvents labelEmail As System.Windows.Forms.Label
#End Region

End Class
