' Client-side proxy and wrapped SOAP message types for a remote file-cabinet service reached
' through a service channel. FileCabinetServiceClient exposes each operation twice. One form is an
' interface method that takes a whole request message and hands it to the channel. The other is a
' public overload that takes plain arguments, packs them into that request, calls the interface
' form, and returns the single result field of the response. Connect returns the
' FileCabinetSession that the other client operations take as their first argument, and Disconnect
' takes it back. The Messages region defines request/response pairs whose field names and Order
' values fix the element names and their sequence inside each wrapper, including document-level
' operations keyed by a DocumentSession instead of a FileCabinetSession.
Imports System.ServiceModel

''' <summary>
''' Typed proxy over ClientBase: the base class owns the channel, its opening and its lifetime, and
''' this class only maps friendly argument lists onto request messages. DebuggerStepThrough makes
''' the debugger step over these thin forwarding methods instead of into them. Once the underlying
''' channel has faulted, ClientBase does not recover it, so a new client instance is needed after a
''' communication failure.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class FileCabinetServiceClient
    Inherits System.ServiceModel.ClientBase(Of jalvinex.IFileCabinetService)
    Implements jalvinex.IFileCabinetService
    
    ''' <summary>
    ''' Takes binding, address and behaviours from the application configuration, which must contain
    ''' exactly one client endpoint for this contract; if there is none, or more than one,
    ''' ClientBase cannot choose and construction fails.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Selects the configuration endpoint by its name, which is the way to choose when
    ''' configuration holds several endpoints for this contract.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Uses the named configuration endpoint for binding and behaviours but replaces its address
    ''' with the given URI string, for example to point the same configured binding at a different
    ''' server.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Same as the string overload, but an EndpointAddress can also carry identity and headers
    ''' along with the URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Builds the endpoint entirely in code, so no configuration section is needed; the caller must
    ''' supply a binding compatible with the one the service exposes.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Interface form: it forwards the request message unchanged to the channel that ClientBase
    ''' opens on first use and returns the response message as received. EditorBrowsable(Advanced)
    ''' hides it from default IntelliSense listings, steering callers toward the argument-based
    ''' overload below.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function Connect(ByVal request As ConnectRequest) As ConnectResponse Implements IFileCabinetService.Connect
        Return MyBase.Channel.Connect(request)
    End Function
    
    ''' <summary>
    ''' Friendly overload: it fills a ConnectRequest from the two arguments and returns only the
    ''' FileCabinetSession from the response. The returned session is what every other operation in
    ''' this class expects as fcSession.
    ''' </summary>
    Public Function Connect(ByVal clientSession As ClientServiceSession, ByVal fileCabinet As FileCabinet) As FileCabinetSession
        Dim inValue As ConnectRequest = New ConnectRequest
        inValue.clientSession = clientSession
        inValue.fileCabinet = fileCabinet
        ' Casting Me to the interface routes the call through the Implements mapping. For Connect
        ' the cast also selects the request-message overload. For operations whose interface form
        ' is named IFileCabinetService_..., the cast is the only way to reach it by the interface
        ' member name.
        Dim retVal As ConnectResponse = CType(Me, IFileCabinetService).Connect(inValue)
        ' The overload hands back the result field directly, so a nil result in the reply surfaces
        ' to the caller as Nothing with no check here.
        Return retVal.ConnectResult
    End Function
    
    ''' <summary>
    ''' The method name differs from the interface member, but the Implements clause still binds it
    ''' to IFileCabinetService.Disconnect, so callers holding the interface reach this method while
    ''' callers holding the class see the simpler Sub below.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IFileCabinetService_Disconnect(ByVal request As DisconnectRequest) As DisconnectResponse Implements IFileCabinetService.Disconnect
        Return MyBase.Channel.Disconnect(request)
    End Function
    
    ''' <summary>
    ''' Ends the file-cabinet session identified by fcSession. The session object passed here should
    ''' be the one Connect returned.
    ''' </summary>
    Public Sub Disconnect(ByVal fcSession As FileCabinetSession)
        Dim inValue As DisconnectRequest = New DisconnectRequest
        inValue.fcSession = fcSession
        ' The response message is received but none of its fields are read, so this Sub reports
        ' nothing back; a failure on the channel surfaces as an exception from the call.
        Dim retVal As DisconnectResponse = CType(Me, IFileCabinetService).Disconnect(inValue)
    End Sub
    
    ''' <summary>
    ''' Interface form of GetAllFields; the request travels to the channel exactly as built by the
    ''' overload below.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IFileCabinetService_GetAllFields(ByVal request As GetAllFieldsRequest) As GetAllFieldsResponse Implements IFileCabinetService.GetAllFields
        Return MyBase.Channel.GetAllFields(request)
    End Function
    
    ''' <summary>
    ''' Returns the array taken from the response as is; an empty cabinet or a nil reply arrives as
    ''' an empty array or Nothing respectively, and callers must handle both.
    ''' </summary>
    Public Function GetAllFields(ByVal fcSession As FileCabinetSession) As Field()
        Dim inValue As GetAllFieldsRequest = New GetAllFieldsRequest
        inValue.fcSession = fcSession
        Dim retVal As GetAllFieldsResponse = CType(Me, IFileCabinetService).GetAllFields(inValue)
        Return retVal.GetAllFieldsResult
    End Function
    
    ''' <summary>
    ''' Interface form of GetFCDialogs, named with the interface prefix and bound by its Implements
    ''' clause.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IFileCabinetService_GetFCDialogs(ByVal request As GetFCDialogsRequest) As GetFCDialogsResponse Implements IFileCabinetService.GetFCDialogs
        Return MyBase.Channel.GetFCDialogs(request)
    End Function
    
    ''' <summary>
    ''' Lists the dialogs of the connected file cabinet; the only input is the session, so the
    ''' result depends entirely on what the server associates with that session.
    ''' </summary>
    Public Function GetFCDialogs(ByVal fcSession As FileCabinetSession) As Dialog()
        Dim inValue As GetFCDialogsRequest = New GetFCDialogsRequest
        inValue.fcSession = fcSession
        Dim retVal As GetFCDialogsResponse = CType(Me, IFileCabinetService).GetFCDialogs(inValue)
        Return retVal.GetFCDialogsResult
    End Function
    
    ''' <summary>
    ''' Interface form of GetDialogsByType; it shares its name with the filtering overload below and
    ''' is told apart by the single request-message parameter.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function GetDialogsByType(ByVal request As GetDialogsByTypeRequest) As GetDialogsByTypeResponse Implements IFileCabinetService.GetDialogsByType
        Return MyBase.Channel.GetDialogsByType(request)
    End Function
    
    ''' <summary>
    ''' Like GetFCDialogs but also sends a DialogType, so the server can return only dialogs of that
    ''' type; the value is forwarded unchanged.
    ''' </summary>
    Public Function GetDialogsByType(ByVal fcSession As FileCabinetSession, ByVal type As DialogType) As Dialog()
        Dim inValue As GetDialogsByTypeRequest = New GetDialogsByTypeRequest
        inValue.fcSession = fcSession
        inValue.type = type
        Dim retVal As GetDialogsByTypeResponse = CType(Me, IFileCabinetService).GetDialogsByType(inValue)
        Return retVal.GetDialogsByTypeResult
    End Function
    
    ''' <summary>
    ''' Interface form of GetFCDialogDefinition, overloaded by its request-message parameter.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function GetFCDialogDefinition(ByVal request As GetFCDialogDefinitionRequest) As GetFCDialogDefinitionResponse Implements IFileCabinetService.GetFCDialogDefinition
        Return MyBase.Channel.GetFCDialogDefinition(request)
    End Function
    
    ''' <summary>
    ''' Exchanges a Dialog for its DialogDefinition. The definition it returns is the input that
    ''' GetSelectList and the StoreFromDialog message expect.
    ''' </summary>
    Public Function GetFCDialogDefinition(ByVal fcSession As FileCabinetSession, ByVal dialog As Dialog) As DialogDefinition
        Dim inValue As GetFCDialogDefinitionRequest = New GetFCDialogDefinitionRequest
        inValue.fcSession = fcSession
        inValue.dialog = dialog
        Dim retVal As GetFCDialogDefinitionResponse = CType(Me, IFileCabinetService).GetFCDialogDefinition(inValue)
        Return retVal.GetFCDialogDefinitionResult
    End Function
    
    ''' <summary>
    ''' Interface form of GetInfoDialogForDialog.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function GetInfoDialogForDialog(ByVal request As GetInfoDialogForDialogRequest) As GetInfoDialogForDialogResponse Implements IFileCabinetService.GetInfoDialogForDialog
        Return MyBase.Channel.GetInfoDialogForDialog(request)
    End Function
    
    ''' <summary>
    ''' Sends a Dialog and receives another Dialog, the one the service links to it as its info
    ''' dialog; both go out and come back as whole objects.
    ''' </summary>
    Public Function GetInfoDialogForDialog(ByVal fcSession As FileCabinetSession, ByVal dialog As Dialog) As Dialog
        Dim inValue As GetInfoDialogForDialogRequest = New GetInfoDialogForDialogRequest
        inValue.fcSession = fcSession
        inValue.dialog = dialog
        Dim retVal As GetInfoDialogForDialogResponse = CType(Me, IFileCabinetService).GetInfoDialogForDialog(inValue)
        Return retVal.GetInfoDialogForDialogResult
    End Function
    
    ''' <summary>
    ''' Interface form of GetResultDialogForDialog.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function GetResultDialogForDialog(ByVal request As GetResultDialogForDialogRequest) As GetResultDialogForDialogResponse Implements IFileCabinetService.GetResultDialogForDialog
        Return MyBase.Channel.GetResultDialogForDialog(request)
    End Function
    
    ''' <summary>
    ''' Same shape as GetInfoDialogForDialog, asking the service for the result dialog linked to the
    ''' given Dialog.
    ''' </summary>
    Public Function GetResultDialogForDialog(ByVal fcSession As FileCabinetSession, ByVal dialog As Dialog) As Dialog
        Dim inValue As GetResultDialogForDialogRequest = New GetResultDialogForDialogRequest
        inValue.fcSession = fcSession
        inValue.dialog = dialog
        Dim retVal As GetResultDialogForDialogResponse = CType(Me, IFileCabinetService).GetResultDialogForDialog(inValue)
        Return retVal.GetResultDialogForDialogResult
    End Function
    
    ''' <summary>
    ''' Interface form of GetSelectList.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function GetSelectList(ByVal request As GetSelectListRequest) As GetSelectListResponse Implements IFileCabinetService.GetSelectList
        Return MyBase.Channel.GetSelectList(request)
    End Function
    
    ''' <summary>
    ''' Needs a DialogDefinition, usually obtained from GetFCDialogDefinition, plus one of its
    ''' fields. The selective flag is passed through untouched, and the service returns the choice
    ''' values as a plain string array.
    ''' </summary>
    Public Function GetSelectList(ByVal fcSession As FileCabinetSession, ByVal dialogDefinition As DialogDefinition, ByVal field As DialogField, ByVal selective As Boolean) As String()
        Dim inValue As GetSelectListRequest = New GetSelectListRequest
        inValue.fcSession = fcSession
        inValue.dialogDefinition = dialogDefinition
        inValue.field = field
        inValue.selective = selective
        Dim retVal As GetSelectListResponse = CType(Me, IFileCabinetService).GetSelectList(inValue)
        Return retVal.GetSelectListResult
    End Function
    
    ''' <summary>
    ''' Interface form of DeleteDocument.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function DeleteDocument(ByVal request As DeleteDocumentRequest) As DeleteDocumentResponse Implements IFileCabinetService.DeleteDocument
        Return MyBase.Channel.DeleteDocument(request)
    End Function
    
    ''' <summary>
    ''' Deletes by numeric document id within the session's cabinet. Zero or negative ids are not
    ''' screened here, so any validation is the server's.
    ''' </summary>
    Public Sub DeleteDocument(ByVal fcSession As FileCabinetSession, ByVal docID As Integer)
        Dim inValue As DeleteDocumentRequest = New DeleteDocumentRequest
        inValue.fcSession = fcSession
        inValue.docID = docID
        ' As with Disconnect, the response is not inspected; success is assumed when the call
        ' returns without an exception.
        Dim retVal As DeleteDocumentResponse = CType(Me, IFileCabinetService).DeleteDocument(inValue)
    End Sub
    
    ''' <summary>
    ''' Interface form of GetAvailableFileCabinetStamps, named with the interface prefix.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IFileCabinetService_GetAvailableFileCabinetStamps(ByVal request As GetAvailableFileCabinetStampsRequest) As GetAvailableFileCabinetStampsResponse Implements IFileCabinetService.GetAvailableFileCabinetStamps
        Return MyBase.Channel.GetAvailableFileCabinetStamps(request)
    End Function
    
    ''' <summary>
    ''' Returns the Stamp objects the service offers for this cabinet. These are the values an
    ''' AddStampRequest carries in its stamp field.
    ''' </summary>
    Public Function GetAvailableFileCabinetStamps(ByVal fcSession As FileCabinetSession) As Stamp()
        Dim inValue As GetAvailableFileCabinetStampsRequest = New GetAvailableFileCabinetStampsRequest
        inValue.fcSession = fcSession
        Dim retVal As GetAvailableFileCabinetStampsResponse = CType(Me, IFileCabinetService).GetAvailableFileCabinetStamps(inValue)
        Return retVal.GetAvailableFileCabinetStampsResult
    End Function
End Class

#Region "Messages"
''' <summary>
''' Wrapped message contract: all body members below are serialized as children of a single element
''' named by WrapperName. The field names become the child element names, so renaming a field
''' changes what the service receives. This request opens an existing document by id while logging
''' in with the credentials carried in the same message.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="OpenDocumentWithLogin", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class OpenDocumentWithLoginRequest

    ''' <summary>
    ''' With XmlSerializer formatting, IsNullable makes a Nothing string go out as an explicit nil
    ''' element instead of being left out, so the receiver still sees every element in Order
    ''' sequence.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public username As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public password As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public organization As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public filecabinet As String

    ''' <summary>
    ''' Integer members carry no IsNullable because a value type always has a value; if the caller
    ''' never sets docId it is sent as 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4)> _
    Public docId As Integer

    ''' <summary>
    ''' A parameterless constructor lets the serializer and the client pattern of "New, then assign
    ''' fields" create an empty message.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Me. prefix is required because each parameter has the same name as the field it fills.
    ''' </summary>
    Public Sub New(ByVal username As String, ByVal password As String, ByVal organization As String, ByVal filecabinet As String, ByVal docId As Integer)
        MyBase.New()
        Me.username = username
        Me.password = password
        Me.organization = organization
        Me.filecabinet = filecabinet
        Me.docId = docId
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="OpenDocumentWithLoginResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class OpenDocumentWithLoginResponse

    ''' <summary>
    ''' Single result member; the DocumentSession it returns is the handle the document-level
    ''' requests below take as docSession.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public OpenDocumentWithLoginResult As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OpenDocumentWithLoginResult As DocumentSession)
        MyBase.New()
        Me.OpenDocumentWithLoginResult = OpenDocumentWithLoginResult
    End Sub
End Class

''' <summary>
''' Same credentials and order as OpenDocumentWithLoginRequest but with no docId, so the four
''' strings occupy Order 0 to 3 and nothing follows them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="OpenNewDocumentWithLogin", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class OpenNewDocumentWithLoginRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public username As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public password As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public organization As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public filecabinet As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal username As String, ByVal password As String, ByVal organization As String, ByVal filecabinet As String)
        MyBase.New()
        Me.username = username
        Me.password = password
        Me.organization = organization
        Me.filecabinet = filecabinet
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="OpenNewDocumentWithLoginResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class OpenNewDocumentWithLoginResponse

    ''' <summary>
    ''' Carries the DocumentSession for the newly opened document, in the same form that the
    ''' existing-document variant returns.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public OpenNewDocumentWithLoginResult As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OpenNewDocumentWithLoginResult As DocumentSession)
        MyBase.New()
        Me.OpenNewDocumentWithLoginResult = OpenNewDocumentWithLoginResult
    End Sub
End Class

''' <summary>
''' Sends the document session together with the files and index values in one call, in the order
''' docSession, files, indexFileds.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="StoreDocument", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class StoreDocumentRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public files As Files

    ''' <summary>
    ''' The field keeps the spelling indexFileds, and because no element name is given, that
    ''' spelling is also the element name on the wire; changing it would stop the service from
    ''' matching this member.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public indexFileds As IndexFields

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession, ByVal files As Files, ByVal indexFileds As IndexFields)
        MyBase.New()
        Me.docSession = docSession
        Me.files = files
        Me.indexFileds = indexFileds
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="StoreDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class StoreDocumentResponse

    ''' <summary>
    ''' Integer result member; since it is a value type it is always present, and a reply without it
    ''' deserializes to 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public StoreDocumentResult As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal StoreDocumentResult As Integer)
        MyBase.New()
        Me.StoreDocumentResult = StoreDocumentResult
    End Sub
End Class

''' <summary>
''' Fetches document content for an open DocumentSession; the session is the only input.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="GetDocument", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class GetDocumentRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession)
        MyBase.New()
        Me.docSession = docSession
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="GetDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class GetDocumentResponse

    ''' <summary>
    ''' The DocumentResult comes back nullable, so an empty reply yields Nothing rather than an
    ''' empty object.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public GetDocumentResult As DocumentResult

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal GetDocumentResult As DocumentResult)
        MyBase.New()
        Me.GetDocumentResult = GetDocumentResult
    End Sub
End Class

''' <summary>
''' Closes the document session; this request and its empty response mirror Disconnect at the
''' document level.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="CloseDocument", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class CloseDocumentRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession)
        MyBase.New()
        Me.docSession = docSession
    End Sub
End Class

''' <summary>
''' wrapperName is written in lower case here, but Visual Basic matches named attribute arguments
''' without regard to case, so it sets the same WrapperName property. With no body members, the
''' reply is just the empty wrapper element.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(wrapperName:="CloseDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class CloseDocumentResponse
    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Bridges the two session kinds: it takes a FileCabinetSession plus a document id and its response
''' yields a DocumentSession.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="OpenDocument", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class OpenDocumentRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public fcSession As FileCabinetSession

    ''' <summary>
    ''' docID follows fcSession at Order 1; a default-constructed request sends 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public docID As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal fcSession As FileCabinetSession, ByVal docID As Integer)
        MyBase.New()
        Me.fcSession = fcSession
        Me.docID = docID
    End Sub
End Class

''' <summary>
''' Result member holding the DocumentSession for the opened document.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="OpenDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class OpenDocumentResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public OpenDocumentResult As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OpenDocumentResult As DocumentSession)
        MyBase.New()
        Me.OpenDocumentResult = OpenDocumentResult
    End Sub
End Class

''' <summary>
''' Variant of OpenDocumentRequest with no document id, so only the cabinet session is sent.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="OpenNewDocument", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class OpenNewDocumentRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public fcSession As FileCabinetSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal fcSession As FileCabinetSession)
        MyBase.New()
        Me.fcSession = fcSession
    End Sub
End Class

''' <summary>
''' Returns the DocumentSession for the new document, the input that UploadFile, Store and
''' StoreFromDialog messages need.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="OpenNewDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class OpenNewDocumentResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public OpenNewDocumentResult As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OpenNewDocumentResult As DocumentSession)
        MyBase.New()
        Me.OpenNewDocumentResult = OpenNewDocumentResult
    End Sub
End Class

''' <summary>
''' Asks for information about the document behind docSession.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetInfo", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class GetInfoRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession)
        MyBase.New()
        Me.docSession = docSession
    End Sub
End Class

''' <summary>
''' The DocumentInfo result is nullable, so callers may receive Nothing.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetInfoResponse", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class GetInfoResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public GetInfoResult As DocumentInfo

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal GetInfoResult As DocumentInfo)
        MyBase.New()
        Me.GetInfoResult = GetInfoResult
    End Sub
End Class

''' <summary>
''' Sends replacement metadata for the open document; docSession comes first at Order 0 and metaData
''' second at Order 1.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ModifyMetadata", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class ModifyMetadataRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public metaData As MetaData

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession, ByVal metaData As MetaData)
        MyBase.New()
        Me.docSession = docSession
        Me.metaData = metaData
    End Sub
End Class

''' <summary>
''' No body members, so a successful reply carries only the empty wrapper and no confirmation value.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ModifyMetadataResponse", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class ModifyMetadataResponse

    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Places a stamp on the open document. The four integer members fix position and target, and all
''' seven members are sent in Order 0 to 6.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="AddStamp", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class AddStampRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public stamp As Stamp

    ''' <summary>
    ''' The array is written as a wrapper element with one child per DialogField.
    ''' XmlArray(IsNullable) sends a Nothing array as nil rather than omitting it. XmlArrayItem
    ''' places the item elements in a different namespace from the message's own members, so the two
    ''' namespaces must stay as they are.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=True), _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts")> _
    Public dialogFields() As DialogField

    ''' <summary>
    ''' section, layer, x and y follow at Order 3 to 6. A request built with section 1, layer 0, x
    ''' 100, y 200 therefore carries those four elements in exactly that sequence after
    ''' dialogFields.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3)> _
    Public section As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4)> _
    Public layer As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5)> _
    Public x As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6)> _
    Public y As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession, ByVal stamp As Stamp, ByVal dialogFields() As DialogField, ByVal section As Integer, ByVal layer As Integer, ByVal x As Integer, ByVal y As Integer)
        MyBase.New()
        Me.docSession = docSession
        Me.stamp = stamp
        Me.dialogFields = dialogFields
        Me.section = section
        Me.layer = layer
        Me.x = x
        Me.y = y
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="AddStampResponse", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class AddStampResponse

    ''' <summary>
    ''' Empty response: the stamp call reports success only by returning normally.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Requests an upload slot for one section of the open document. The sectionID is an Integer and
''' the file extension a nullable string.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadFile", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class UploadFileRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public sectionID As Integer

    ''' <summary>
    ''' The extension is forwarded as given; a Nothing value is sent as nil.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public fileExtension As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession, ByVal sectionID As Integer, ByVal fileExtension As String)
        MyBase.New()
        Me.docSession = docSession
        Me.sectionID = sectionID
        Me.fileExtension = fileExtension
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadFileResponse", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class UploadFileResponse

    ''' <summary>
    ''' The FileUploadSession result is the handle the service issues for the upload this request
    ''' announces.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public UploadFileResult As FileUploadSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal UploadFileResult As FileUploadSession)
        MyBase.New()
        Me.UploadFileResult = UploadFileResult
    End Sub
End Class

''' <summary>
''' Stores the open document using only its session; the index values are not part of this message.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Store", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class StoreRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession)
        MyBase.New()
        Me.docSession = docSession
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="StoreResponse", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class StoreResponse

    ''' <summary>
    ''' Integer result of the store; being a value type, it reads 0 if absent from the reply.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public StoreResult As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal StoreResult As Integer)
        MyBase.New()
        Me.StoreResult = StoreResult
    End Sub
End Class

''' <summary>
''' Stores the open document using a DialogDefinition, such as one obtained from
''' GetFCDialogDefinition, sent as storeDialog after the session.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="StoreFromDialog", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class StoreFromDialogRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public storeDialog As DialogDefinition

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession, ByVal storeDialog As DialogDefinition)
        MyBase.New()
        Me.docSession = docSession
        Me.storeDialog = storeDialog
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="StoreFromDialogResponse", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class StoreFromDialogResponse

    ''' <summary>
    ''' Integer result of the store from the dialog, in the same shape as StoreResponse.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public StoreFromDialogResult As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal StoreFromDialogResult As Integer)
        MyBase.New()
        Me.StoreFromDialogResult = StoreFromDialogResult
    End Sub
End Class

''' <summary>
''' Sends only the document session, so the file changes it refers to must already be attached to
''' that session on the service side.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UpdateDocumentFiles", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class UpdateDocumentFilesRequest

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public docSession As DocumentSession

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal docSession As DocumentSession)
        MyBase.New()
        Me.docSession = docSession
    End Sub
End Class

''' <summary>
''' Empty response, like the other update-style operations in this region.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UpdateDocumentFilesResponse", WrapperNamespace:="http://tempuri.org/", _
    IsWrapped:=True)> _
Public Class UpdateDocumentFilesResponse

    Public Sub New()
        MyBase.New()
    End Sub
End Class
#End Region
