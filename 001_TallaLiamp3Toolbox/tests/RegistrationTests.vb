''' <summary>
''' The licence proxy against the web-service stand-in, which the test command starts and
''' reaches through http_proxy.
''' </summary>
Public Class RegistrationTests

    <Fact>
    Public Sub AFreeAccountIsCreatedButTheLoginIsRefused()
        Dim ws As New mp3ToolboxWS.TallaLiaWebServices
        Dim sEmail As String = Guid.NewGuid().ToString("N") & "@example.org"

        Assert.False(ws.UserExists(sEmail))
        ws.UserCreateFreeVersion(sEmail)
        Assert.True(ws.UserExists(sEmail))
        Assert.Equal(-1, ws.UserLogin(sEmail, "SERIAL", New frmMain().ProductID))
    End Sub

End Class
