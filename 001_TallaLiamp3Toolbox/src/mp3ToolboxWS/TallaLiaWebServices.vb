' Wraps a second SOAP web service at its own endpoint, covering a start-up check, account lookup
' and creation, login, logout and a counter query. Every operation follows one pattern. A blocking
' method passes its arguments in declaration order to the base SoapHttpClientProtocol Invoke and
' casts the first result element to Boolean or Integer. A Begin method starts the same request
' without blocking, and the matching End method, given that same IAsyncResult, waits and casts the
' reply the same way. The class shares its name and binding with the bug-reporting proxy, so the
' namespace must qualify any reference to it.
Namespace mp3ToolboxWS

    <Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="TallaLia.Web.ServicesSoap", [Namespace]:="http://www.tallalia.example/WebServices")> _
    Public Class TallaLiaWebServices
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            ' This endpoint differs from the one in the bug-reporting proxy. Url can still be
            ' replaced before the first call.
            Me.Url = "http://www.tallalia.example/WebServices/mp3ToolboxWSV1.asmx"
        End Sub

        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/Init", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Init() As Boolean
            ' The empty array has an upper bound of -1, meaning zero elements, because Init takes
            ' no arguments.
            Dim results() As Object = Me.Invoke("Init", New Object(-1) {})
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginInit(ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            ' The name "Init" lets BeginInvoke borrow the SOAP attribute from the synchronous
            ' Init.
            Return Me.BeginInvoke("Init", New Object(-1) {}, callback, asyncState)
        End Function

        Public Function EndInit(ByVal asyncResult As Global.System.IAsyncResult) As Boolean
            ' EndInvoke waits for completion and rethrows any failure from the request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/UserExists", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UserExists(ByVal sEmailAddress As String) As Boolean
            ' The single address string becomes the only child element of the wrapped request.
            Dim results() As Object = Me.Invoke("UserExists", New Object() {sEmailAddress})
            ' results(0) is the return value. Any out parameters would follow it in the array.
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginUserExists(ByVal sEmailAddress As String, ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            Return Me.BeginInvoke("UserExists", New Object() {sEmailAddress}, callback, asyncState)
        End Function

        Public Function EndUserExists(ByVal asyncResult As Global.System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' This operation returns an Integer rather than a Boolean, and the cast below matches that
        ''' type.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/UserCreateFreeVersion", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UserCreateFreeVersion(ByVal sEmailAddress As String) As Integer
            Dim results() As Object = Me.Invoke("UserCreateFreeVersion", New Object() {sEmailAddress})
            ' CType converts the deserialized reply object to Integer. A reply of another type
            ' would fail at this cast.
            Return CType(results(0), Integer)
        End Function

        Public Function BeginUserCreateFreeVersion(ByVal sEmailAddress As String, ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            Return Me.BeginInvoke("UserCreateFreeVersion", New Object() {sEmailAddress}, callback, asyncState)
        End Function

        Public Function EndUserCreateFreeVersion(ByVal asyncResult As Global.System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Three strings are sent, in the order the server expects them.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/UserLogin", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UserLogin(ByVal sEmailAddress As String, ByVal sSerialNumber As String, ByVal sProductID As String) As Integer
            ' The array must follow the parameter order, because Invoke matches values to SOAP
            ' elements by position.
            Dim results() As Object = Me.Invoke("UserLogin", New Object() {sEmailAddress, sSerialNumber, sProductID})
            Return CType(results(0), Integer)
        End Function

        Public Function BeginUserLogin(ByVal sEmailAddress As String, ByVal sSerialNumber As String, ByVal sProductID As String, ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            ' The Begin form passes the same three values in the same order so that its request
            ' matches the blocking call.
            Return Me.BeginInvoke("UserLogin", New Object() {sEmailAddress, sSerialNumber, sProductID}, callback, asyncState)
        End Function

        Public Function EndUserLogin(ByVal asyncResult As Global.System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/UserLogout", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UserLogout(ByVal sEmailAddress As String, ByVal sSerialNumber As String, ByVal iNumUses As UInteger, ByVal iLoginID As Integer) As Integer
            ' The UInteger and Integer are boxed into the Object array, and the serializer writes
            ' each one using its own type.
            Dim results() As Object = Me.Invoke("UserLogout", New Object() {sEmailAddress, sSerialNumber, iNumUses, iLoginID})
            Return CType(results(0), Integer)
        End Function

        Public Function BeginUserLogout(ByVal sEmailAddress As String, ByVal sSerialNumber As String, ByVal iNumUses As UInteger, ByVal iLoginID As Integer, ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            ' The argument array must match UserLogout exactly, since this call reuses that
            ' method's SOAP attribute through the name "UserLogout".
            Return Me.BeginInvoke("UserLogout", New Object() {sEmailAddress, sSerialNumber, iNumUses, iLoginID}, callback, asyncState)
        End Function

        Public Function EndUserLogout(ByVal asyncResult As Global.System.IAsyncResult) As Integer
            ' This call blocks if the request has not finished yet. The IAsyncResult must come
            ' from BeginUserLogout.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/UserFreeVersionCounter", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UserFreeVersionCounter(ByVal sEmailAddress As String, ByVal sSerialNumber As String) As Integer
            ' Two strings are sent in parameter order.
            Dim results() As Object = Me.Invoke("UserFreeVersionCounter", New Object() {sEmailAddress, sSerialNumber})
            Return CType(results(0), Integer)
        End Function

        Public Function BeginUserFreeVersionCounter(ByVal sEmailAddress As String, ByVal sSerialNumber As String, ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            ' The name "UserFreeVersionCounter" binds this asynchronous call to the attribute on
            ' the synchronous method of that name.
            Return Me.BeginInvoke("UserFreeVersionCounter", New Object() {sEmailAddress, sSerialNumber}, callback, asyncState)
        End Function

        Public Function EndUserFreeVersionCounter(ByVal asyncResult As Global.System.IAsyncResult) As Integer
            ' As with the other End methods, any error from the request is raised here rather than
            ' in the Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function
    End Class

End Namespace
