Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LandatorRegService
    
    ''' <summary>
    ''' SOAP client for the RegisterApplication operation. Its endpoint URL comes from application
    ''' settings and is set in the constructor.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://www.vendor.example/RegisterService"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused by later ones.
        ''' </summary>
        Private RegisterApplicationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself turned default credentials on. The Url setter may
        ''' then undo that automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Assigning Me.Url runs the shadowed setter while MyBase.Url is still unset, so that
            ' setter changes no credentials here. A localhost endpoint on port 1024 or above then
            ' switches on default credentials, marked as not chosen by the caller.
            MyBase.New
            Me.Url = My.MySettings.Default.VelriVel_LandatorRegService_Service
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the proxy started on localhost port 8080 with automatic credentials,
                ' and the URL changes to another host, so default credentials are switched off.
                ' The write goes through MyBase, so the flag stays False.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting this marks the choice as explicit, so later Url changes keep the caller's value.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event RegisterApplicationCompleted As RegisterApplicationCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/RegisterService/RegisterApplication", RequestNamespace:="http://www.vendor.example/RegisterService", ResponseNamespace:="http://www.vendor.example/RegisterService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterApplication(ByVal strLicenceString1 As String, ByVal strLicenceString2 As String, ByVal strLicenceString3 As String) As String
            ' Blocks until the response arrives; the first element of the result array is the
            ' returned string.
            Dim results() As Object = Me.Invoke("RegisterApplication", New Object() {strLicenceString1, strLicenceString2, strLicenceString3})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RegisterApplicationAsync(ByVal strLicenceString1 As String, ByVal strLicenceString2 As String, ByVal strLicenceString3 As String)
            Me.RegisterApplicationAsync(strLicenceString1, strLicenceString2, strLicenceString3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RegisterApplicationAsync(ByVal strLicenceString1 As String, ByVal strLicenceString2 As String, ByVal strLicenceString3 As String, ByVal userState As Object)
            If (Me.RegisterApplicationOperationCompleted Is Nothing) Then
                Me.RegisterApplicationOperationCompleted = AddressOf Me.OnRegisterApplicationOperationCompleted
            End If
            ' The callback passed here raises RegisterApplicationCompleted on completion, and
            ' userState lets a caller match or cancel this particular call.
            Me.InvokeAsync("RegisterApplication", New Object() {strLicenceString1, strLicenceString2, strLicenceString3}, Me.RegisterApplicationOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterApplicationOperationCompleted(ByVal arg As Object)
            ' RegisterApplicationCompletedEvent is the hidden delegate field Visual Basic creates
            ' for the event, so the event is raised only if a handler is attached.
            If (Not (Me.RegisterApplicationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterApplicationCompleted(Me, New RegisterApplicationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for host localhost, in any letter case, on port 1024 or higher. Example:
        ''' localhost on port 8080 gives True, while localhost on the default port 80 gives False.
        ''' Nothing or an empty reference gives False without parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegisterApplicationCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterApplicationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterApplicationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw result array from the async completion; element 0 holds the service's string.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so handlers check Error and
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
