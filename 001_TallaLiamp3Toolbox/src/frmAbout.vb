''' <summary>
''' Help > About: the product's name and version.
''' </summary>
Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        labelVersion.Text = "Version " & Application.ProductVersion
    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
