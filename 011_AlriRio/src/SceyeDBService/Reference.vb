Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

'SOAP client of the language list service (Sceye_DB_Service/Service.asmx); its address is the
'application setting AlriRio_SceyeDBService_Service.
Namespace SceyeDBService

    ''' <summary>
    ''' Each call to the service is a SOAP request over HTTP in literal, wrapped document style,
    ''' sent to the address held in Url.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://www.vendor.example/Sceye_DB_Service"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The setting is read once, when the proxy is built, so a later change to it reaches
            ' only proxies created afterwards.
            Me.Url = My.MySettings.Default.AlriRio_SceyeDBService_Service
        End Sub

        '''<summary>The names of the languages the service offers a language file for.</summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/Sceye_DB_Service/GetLanguageList", RequestNamespace:="http://www.vendor.example/Sceye_DB_Service", ResponseNamespace:="http://www.vendor.example/Sceye_DB_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetLanguageList(ByVal strPassword As String, ByRef aLanguageList() As String)
            ' Invoke sends the password and the current array, then returns the response's out
            ' values in parameter order. With no return value, results(0) is the language list.
            Dim results() As Object = Me.Invoke("GetLanguageList", New Object() {strPassword, aLanguageList})
            ' The caller's variable is replaced by the array from the response, not filled in
            ' place.
            aLanguageList = CType(results(0), String())
        End Sub
    End Class
End Namespace
