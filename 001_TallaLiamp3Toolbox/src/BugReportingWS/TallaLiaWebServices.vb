' Talks to a remote SOAP web service over HTTP for three operations: a start-up check, filing a
' bug and filing a suggestion. Each operation has a blocking method and a Begin/End pair. All of
' them pass an argument array to the base SoapHttpClientProtocol, which serializes it into a
' request to the endpoint set in the constructor and decodes the reply. Each End call must receive
' the IAsyncResult that its own Begin call returned.
Namespace BugReportingWS

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these proxy methods, and the binding
    ''' attribute names the binding and XML namespace that every SOAP message of this class uses.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="TallaLia.Web.ServicesSoap", [Namespace]:="http://www.tallalia.example/WebServices")> _
    Public Class TallaLiaWebServices
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            ' The endpoint is fixed here, but Url stays settable, so a caller can point an
            ' instance at another server before making the first call.
            Me.Url = "http://www.tallalia.example/WebServices/BugReporting.asmx"
        End Sub

        ''' <summary>
        ''' The attribute supplies the SOAPAction header value. With Literal and Wrapped, the
        ''' arguments travel as child elements of an element named after the operation, with no SOAP
        ''' encoding type data.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/Init", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Init() As Boolean
            ' New Object(-1) {} has an upper bound of -1, which gives zero elements because Init
            ' takes no arguments. Invoke uses the name "Init" to find this method and read its
            ' SOAP attribute.
            Dim results() As Object = Me.Invoke("Init", New Object(-1) {})
            ' Invoke puts the return value first and any out parameters after it, so results(0)
            ' holds the reply.
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginInit(ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            ' BeginInvoke returns at once. Passing the name "Init" lets it reuse the SOAP
            ' attribute on the synchronous Init, so this method needs none of its own.
            Return Me.BeginInvoke("Init", New Object(-1) {}, callback, asyncState)
        End Function

        Public Function EndInit(ByVal asyncResult As Global.System.IAsyncResult) As Boolean
            ' EndInvoke waits for the reply and rethrows any error raised during the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/ReportBug", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ReportBug(ByVal sSerialNumber As String, ByVal sSeverity As String, ByVal sTitle As String, ByVal sDescription As String) As Boolean
            ' Invoke maps the array to request elements by position, so the order must match the
            ' ReportBug parameters.
            Dim results() As Object = Me.Invoke("ReportBug", New Object() {sSerialNumber, sSeverity, sTitle, sDescription})
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginReportBug(ByVal sSerialNumber As String, ByVal sSeverity As String, ByVal sTitle As String, ByVal sDescription As String, ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            ' The argument order must stay identical to ReportBug, whose attribute this call
            ' borrows through the name.
            Return Me.BeginInvoke("ReportBug", New Object() {sSerialNumber, sSeverity, sTitle, sDescription}, callback, asyncState)
        End Function

        Public Function EndReportBug(ByVal asyncResult As Global.System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.tallalia.example/WebServices/ReportSuggestion", RequestNamespace:="http://www.tallalia.example/WebServices", ResponseNamespace:="http://www.tallalia.example/WebServices", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ReportSuggestion(ByVal sSerialNumber As String, ByVal sTitle As String, ByVal sDescription As String) As Boolean
            ' Three values are sent in parameter order. Severity is not part of this operation.
            Dim results() As Object = Me.Invoke("ReportSuggestion", New Object() {sSerialNumber, sTitle, sDescription})
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginReportSuggestion(ByVal sSerialNumber As String, ByVal sTitle As String, ByVal sDescription As String, ByVal callback As Global.System.AsyncCallback, ByVal asyncState As Object) As Global.System.IAsyncResult
            Return Me.BeginInvoke("ReportSuggestion", New Object() {sSerialNumber, sTitle, sDescription}, callback, asyncState)
        End Function

        Public Function EndReportSuggestion(ByVal asyncResult As Global.System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function
    End Class

End Namespace
