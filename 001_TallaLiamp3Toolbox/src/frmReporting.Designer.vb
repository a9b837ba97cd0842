Partial Public Class frmReporting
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.groupReporting = New System.Windows.Forms.GroupBox
        Me.comboSeverity = New System.Windows.Forms.ComboBox
        Me.labelSeverity = New System.Windows.Forms.Label
        Me.textboxDescription = New System.Windows.Forms.TextBox
        Me.textboxTitle = New System.Windows.Forms.TextBox
        Me.labelDescription = New System.Windows.Forms.Label
        Me.labelTitle = New System.Windows.Forms.Label
        Me.buttonOk = New System.Windows.Forms.Button
        Me.buttonCancel = New System.Windows.Forms.Button
        Me.groupReporting.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupReporting
        '
        Me.groupReporting.Controls.AddRange(New System.Windows.Forms.Control() {Me.comboSeverity, Me.labelSeverity, Me.textboxDescription, Me.textboxTitle, Me.labelDescription, Me.labelTitle})
        Me.groupReporting.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupReporting.Location = New System.Drawing.Point(8, 8)
        Me.groupReporting.Name = "groupReporting"
        Me.groupReporting.Size = New System.Drawing.Size(352, 160)
        Me.groupReporting.TabIndex = 0
        Me.groupReporting.TabStop = False
        '
        'comboSeverity
        '
        Me.comboSeverity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSeverity.Items.AddRange(New Object() {"Minor", "Awkward", "Significant", "Serious", "Fatal"})
        Me.comboSeverity.Location = New System.Drawing.Point(80, 40)
        Me.comboSeverity.Name = "comboSeverity"
        Me.comboSeverity.Size = New System.Drawing.Size(264, 21)
        Me.comboSeverity.TabIndex = 5
        '
        'labelSeverity
        '
        Me.labelSeverity.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelSeverity.Location = New System.Drawing.Point(8, 40)
        Me.labelSeverity.Name = "labelSeverity"
        Me.labelSeverity.TabIndex = 4
        Me.labelSeverity.Text = "Severity:"
        '
        'textboxDescription
        '
        Me.textboxDescription.Location = New System.Drawing.Point(80, 64)
        Me.textboxDescription.Multiline = True
        Me.textboxDescription.Name = "textboxDescription"
        Me.textboxDescription.Size = New System.Drawing.Size(264, 88)
        Me.textboxDescription.TabIndex = 3
        Me.textboxDescription.Text = ""
        '
        'textboxTitle
        '
        Me.textboxTitle.Location = New System.Drawing.Point(80, 16)
        Me.textboxTitle.MaxLength = 256
        Me.textboxTitle.Name = "textboxTitle"
        Me.textboxTitle.Size = New System.Drawing.Size(264, 20)
        Me.textboxTitle.TabIndex = 2
        Me.textboxTitle.Text = ""
        '
        'labelDescription
        '
        Me.labelDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelDescription.Location = New System.Drawing.Point(8, 64)
        Me.labelDescription.Name = "labelDescription"
        Me.labelDescription.TabIndex = 1
        Me.labelDescription.Text = "Description:"
        '
        'labelTitle
        '
        Me.labelTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.labelTitle.Location = New System.Drawing.Point(8, 16)
        Me.labelTitle.Name = "labelTitle"
        Me.labelTitle.TabIndex = 0
        Me.labelTitle.Text = "Title:"
        '
        'buttonOk
        '
        Me.buttonOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOk.Location = New System.Drawing.Point(200, 176)
        Me.buttonOk.Name = "buttonOk"
        Me.buttonOk.TabIndex = 1
        Me.buttonOk.Text = "Ok"
        '
        'buttonCancel
        '
        Me.buttonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(285, 176)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.TabIndex = 2
        Me.buttonCancel.Text = "Cancel"
        '
        'frmReporting
        '
        Me.AcceptButton = Me.buttonOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(370, 208)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonCancel, Me.buttonOk, Me.groupReporting})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmReporting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmReporting"
        Me.groupReporting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents buttonOk As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents comboSeverity As System.Windows.Forms.ComboBox
    Friend WithEvents labelSeverity As System.Windows.Forms.Label
    Friend WithEvents textboxDescription As System.Windows.Forms.TextBox
    Friend WithEvents groupReporting As System.Windows.Forms.GroupBox
    Friend WithEvents labelTitle As System.Windows.Forms.Label
    Friend WithEvents labelDescription As System.Windows.Forms.Label
    Friend WithEvents textboxTitle As System.Windows.Forms.TextBox
End Class
