Partial Class frmAbout
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.labelProduct = New System.Windows.Forms.Label
        Me.labelVersion = New System.Windows.Forms.Label
        Me.buttonOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'labelProduct
        '
        Me.labelProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labelProduct.Location = New System.Drawing.Point(8, 16)
        Me.labelProduct.Name = "labelProduct"
        Me.labelProduct.Size = New System.Drawing.Size(264, 24)
        Me.labelProduct.TabIndex = 0
        Me.labelProduct.Text = "Soundware mp3Toolbox"
        Me.labelProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelVersion
        '
        Me.labelVersion.Location = New System.Drawing.Point(8, 48)
        Me.labelVersion.Name = "labelVersion"
        Me.labelVersion.Size = New System.Drawing.Size(264, 20)
        Me.labelVersion.TabIndex = 1
        Me.labelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'buttonOK
        '
        Me.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOK.Location = New System.Drawing.Point(104, 80)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(75, 23)
        Me.buttonOK.TabIndex = 2
        Me.buttonOK.Text = "OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonOK
        Me.ClientSize = New System.Drawing.Size(280, 112)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonOK, Me.labelVersion, Me.labelProduct})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents labelProduct As System.Windows.Forms.Label
    Friend WithEvents labelVersion As System.Windows.Forms.Label
    Friend WithEvents buttonOK As System.Windows.Forms.Button
End Class
