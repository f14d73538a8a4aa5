Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.dorsano.www

    ''' <summary>
    ''' SOAP client proxy for the FTP web service. Each operation comes in three forms: a blocking
    ''' call, and a Begin/End pair for asynchronous use. The binding name, namespace and SOAP
    ''' actions in these attributes must match the service's description, or the server rejects or
    ''' misroutes requests.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="FTP Web ServiceSoap", [Namespace]:="http://www.webservice.example"), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Class FTPWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ' Read before the base constructor runs: under Mono that constructor hands the configuration
        ' over to System.Web's, which no longer holds the program's appSettings.
        Private Shared ReadOnly urlSetting As String = System.Configuration.ConfigurationManager.AppSettings("Windows_Navigator.com.dorsano.www.FTPWebService")

        Public Sub New()
            MyBase.New
            ' An appSettings entry under the full class key overrides the built-in endpoint, so
            ' the service address can change without rebuilding. The fallback applies only when
            ' the key is absent.
            If (Not (urlSetting) Is Nothing) Then
                Me.Url = urlSetting
            Else
                Me.Url = "http://www.ftpservice.example/ws_ftp/service1.asmx"
            End If
        End Sub

        ''' <summary>
        ''' Literal/Wrapped means the request body is one element named after the operation, holding
        ''' the parameters as children. The response is unwrapped the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.webservice.example/Desenvolvedor", RequestNamespace:="http://www.webservice.example", ResponseNamespace:="http://www.webservice.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Desenvolvedor() As String
            ' Invoke looks up this method by the name given, reads its SOAP attribute, and sends
            ' an empty parameter list because the operation takes no arguments.
            Dim results() As Object = Me.Invoke("Desenvolvedor", New Object(-1) {})
            ' Invoke returns the return value and any out values in one array; index 0 is the
            ' return value.
            Return CType(results(0), String)
        End Function

        Public Function BeginDesenvolvedor(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Desenvolvedor", New Object(-1) {}, callback, asyncState)
        End Function

        ''' <summary>
        ''' EndInvoke must receive the IAsyncResult that the Begin call returned. It blocks until
        ''' the reply arrives and rethrows any SOAP fault here.
        ''' </summary>
        Public Function EndDesenvolvedor(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.webservice.example/Consultar_Usuario", RequestNamespace:="http://www.webservice.example", ResponseNamespace:="http://www.webservice.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Consultar_Usuario(ByVal login As String, ByVal password As String) As String
            ' Arguments are sent in the order login, password. Backup_now passes both already
            ' encrypted with FC_1WEB_Cripto.
            Dim results() As Object = Me.Invoke("Consultar_Usuario", New Object() {login, password})
            Return CType(results(0), String)
        End Function

        Public Function BeginConsultar_Usuario(ByVal login As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Consultar_Usuario", New Object() {login, password}, callback, asyncState)
        End Function

        Public Function EndConsultar_Usuario(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.webservice.example/Consultar_Dados", RequestNamespace:="http://www.webservice.example", ResponseNamespace:="http://www.webservice.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Consultar_Dados(ByVal login As String, ByVal password As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Consultar_Dados", New Object() {login, password})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Same request as Consultar_Dados; the DataSet arrives through EndConsultar_Dados.
        ''' </summary>
        Public Function BeginConsultar_Dados(ByVal login As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Consultar_Dados", New Object() {login, password}, callback, asyncState)
        End Function

        Public Function EndConsultar_Dados(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function
    End Class
End Namespace
