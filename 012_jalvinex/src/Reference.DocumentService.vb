Option Strict On
Option Explicit On



''' <summary>
''' This is a wrapped message contract. The body is a single GetSectionFile element in the
''' tempuri.org namespace, holding the members in Order sequence. WrapperName and
''' WrapperNamespace must match the service, or the message is not matched to its operation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSectionFile", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSectionFileRequest
    
    ''' <summary>
    ''' IsNullable makes XmlSerializer write a Nothing reference as an element marked xsi:nil
    ''' instead of omitting it. The element is always present, possibly empty.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public docSession As DocumentSession
    
    ''' <summary>
    ''' An Integer member has no nil form, so an unset value goes out as 0. Order fixes this
    ''' element's position inside the wrapper. No Name is given, so the field name is the
    ''' element name. Changing either the Order value or the field name changes the message the
    ''' service receives.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public sectionID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
    Public sectionFileType As SectionFileType
    
    ''' <summary>
    ''' The parameterless form leaves docSession as Nothing, which goes out as a nil element, and
    ''' sectionID as 0. Any caller using this form must set all three fields before sending, because
    ''' nothing here checks them.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The values are copied in as given, with no checks. The parameter order matches the Order
    ''' values 0, 1 and 2, so a positional call lines up with the element order in the message body.
    ''' </summary>
    Public Sub New(ByVal docSession As DocumentSession, ByVal sectionID As Integer, ByVal sectionFileType As SectionFileType)
        MyBase.New
        Me.docSession = docSession
        Me.sectionID = sectionID
        Me.sectionFileType = sectionFileType
    End Sub
End Class

''' <summary>
''' DocumentServiceClient.GetSectionFile receives this reply wrapper and hands only its single field
''' back to the caller. Because of DebuggerStepThroughAttribute, stepping into this class, as with
''' the others here, passes over it rather than into it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSectionFileResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSectionFileResponse
    
    ''' <summary>
    ''' The element is nillable, so a nil result in the reply becomes Nothing here. The convenience
    ''' GetSectionFile overload returns that Nothing to its caller without a check.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetSectionFileResult As FileDownloadSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' This constructor fills the result field directly. The proxy itself only reads the field from
    ''' replies that the channel has deserialized.
    ''' </summary>
    Public Sub New(ByVal GetSectionFileResult As FileDownloadSession)
        MyBase.New
        Me.GetSectionFileResult = GetSectionFileResult
    End Sub
End Class

''' <summary>
''' The body has the same two leading members as GetSectionFileRequest: docSession at Order 0, then
''' sectionID at Order 1. Only the wrapper name DeleteSection routes it to a different operation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DeleteSection", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DeleteSectionRequest
    
    ''' <summary>
    ''' Like the other docSession members, this one is nillable, so a Nothing session is still sent
    ''' as an element rather than left out.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public docSession As DocumentSession
    
    ''' <summary>
    ''' An Integer member has no nil form, so an unset sectionID travels as 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public sectionID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Both values pass through unchecked. A Nothing session or a sectionID of 0 still produces a
    ''' well-formed request.
    ''' </summary>
    Public Sub New(ByVal docSession As DocumentSession, ByVal sectionID As Integer)
        MyBase.New
        Me.docSession = docSession
        Me.sectionID = sectionID
    End Sub
End Class

''' <summary>
''' DeleteSectionRequest is paired with this reply wrapper. The DeleteSection convenience overload
''' is a Sub, so it receives this object and then discards it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DeleteSectionResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DeleteSectionResponse
    
    ''' <summary>
    ''' This wrapper has no body members. The reply carries no data, but its arrival still ends
    ''' the call and can carry a fault back.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Of the requests in this file, this is the only one that carries a ClientServiceSession instead
''' of a document or file-cabinet session.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="OpenNewUnfiledDocument", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class OpenNewUnfiledDocumentRequest
    
    ''' <summary>
    ''' The element is nillable, so a Nothing clientSession reaches the service as a nil element
    ''' instead of being dropped from the body.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public clientSession As ClientServiceSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal clientSession As ClientServiceSession)
        MyBase.New
        Me.clientSession = clientSession
    End Sub
End Class

''' <summary>
''' The DocumentSession result here has the same type that StoreUnfiledDocumentRequest and
''' StoreUnfiledFromDialogRequest carry in their docSession member at Order 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="OpenNewUnfiledDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class OpenNewUnfiledDocumentResponse
    
    ''' <summary>
    ''' A nil element in the reply becomes Nothing. OpenNewUnfiledDocument returns it unchecked.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public OpenNewUnfiledDocumentResult As DocumentSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal OpenNewUnfiledDocumentResult As DocumentSession)
        MyBase.New
        Me.OpenNewUnfiledDocumentResult = OpenNewUnfiledDocumentResult
    End Sub
End Class

''' <summary>
''' The body order is fileCabinetSession, docSession, metaData. Reordering these fields or renaming
''' them changes the elements the service receives.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="StoreUnfiledDocument", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class StoreUnfiledDocumentRequest
    
    ''' <summary>
    ''' Both a cabinet session and a document session are sent. Both are nillable, so a Nothing
    ''' for either still reaches the service as an empty element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fileCabinetSession As FileCabinetSession
    
    ''' <summary>
    ''' At Order 1, docSession follows the cabinet session. In most other requests here, docSession
    ''' sits at Order 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public docSession As DocumentSession
    
    ''' <summary>
    ''' metaData is also nillable, so all three members of this request can travel as nil elements.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public metaData As MetaData
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The parameters follow the Order sequence. Swapping the two session arguments would not
    ''' compile, because their types differ.
    ''' </summary>
    Public Sub New(ByVal fileCabinetSession As FileCabinetSession, ByVal docSession As DocumentSession, ByVal metaData As MetaData)
        MyBase.New
        Me.fileCabinetSession = fileCabinetSession
        Me.docSession = docSession
        Me.metaData = metaData
    End Sub
End Class

''' <summary>
''' The StoreUnfiledDocument convenience overload returns only the Integer field of this wrapper.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="StoreUnfiledDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class StoreUnfiledDocumentResponse
    
    ''' <summary>
    ''' The result is a plain Integer with no nil form.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public StoreUnfiledDocumentResult As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The value is stored as given. On a reply, the channel fills the field from the result
    ''' element.
    ''' </summary>
    Public Sub New(ByVal StoreUnfiledDocumentResult As Integer)
        MyBase.New
        Me.StoreUnfiledDocumentResult = StoreUnfiledDocumentResult
    End Sub
End Class

''' <summary>
''' This request has the same shape as StoreUnfiledDocumentRequest, except that the third member is
''' a DialogDefinition sent under the element name storeDialog instead of metaData.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="StoreUnfiledFromDialog", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class StoreUnfiledFromDialogRequest
    
    ''' <summary>
    ''' As in StoreUnfiledDocumentRequest, the cabinet session comes first, at Order 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fileCabinetSession As FileCabinetSession
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public docSession As DocumentSession
    
    ''' <summary>
    ''' storeDialog is nillable, so a Nothing dialog is still present in the body as a nil element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public storeDialog As DialogDefinition
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' All three references are copied without checks, in the same order as their Order values.
    ''' </summary>
    Public Sub New(ByVal fileCabinetSession As FileCabinetSession, ByVal docSession As DocumentSession, ByVal storeDialog As DialogDefinition)
        MyBase.New
        Me.fileCabinetSession = fileCabinetSession
        Me.docSession = docSession
        Me.storeDialog = storeDialog
    End Sub
End Class

''' <summary>
''' The StoreUnfiledFromDialog convenience overload returns only the Integer result from this reply.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="StoreUnfiledFromDialogResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class StoreUnfiledFromDialogResponse
    
    ''' <summary>
    ''' Like StoreUnfiledDocumentResult, this is an Integer with no nil form and no IsNullable
    ''' setting.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public StoreUnfiledFromDialogResult As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal StoreUnfiledFromDialogResult As Integer)
        MyBase.New
        Me.StoreUnfiledFromDialogResult = StoreUnfiledFromDialogResult
    End Sub
End Class

''' <summary>
''' The body carries seven members in this order: docSession, colorDepth, dpi, width, height,
''' previewFormat, rotationAngle. The service matches elements by name within that sequence.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CreatePreviewImage", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class CreatePreviewImageRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public docSession As DocumentSession
    
    ''' <summary>
    ''' colorDepth is the first of five Integer members in this request, and none of them has a nil
    ''' form.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public colorDepth As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
    Public dpi As Integer
    
    ''' <summary>
    ''' width at Order 3 and height at Order 4 are adjacent Integers. A positional call that swaps
    ''' them still compiles and sends the wrong sizes.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3)>  _
    Public width As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4)>  _
    Public height As Integer
    
    ''' <summary>
    ''' Unlike docSession, previewFormat has no IsNullable setting, so it is always sent with a
    ''' value.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5)>  _
    Public previewFormat As PreviewFormat
    
    ''' <summary>
    ''' rotationAngle comes last, at Order 6. It is a separate field from
    ''' RotateImagesRequest.rotationAngle, which sits at Order 1 in that request.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6)>  _
    Public rotationAngle As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Four consecutive Integer parameters (colorDepth, dpi, width, height) are easy to pass out of
    ''' order. For example, a call of (s, 24, 96, 800, 600, f, 0) sets dpi to 96, width to 800 and
    ''' height to 600.
    ''' </summary>
    Public Sub New(ByVal docSession As DocumentSession, ByVal colorDepth As Integer, ByVal dpi As Integer, ByVal width As Integer, ByVal height As Integer, ByVal previewFormat As PreviewFormat, ByVal rotationAngle As Integer)
        MyBase.New
        Me.docSession = docSession
        Me.colorDepth = colorDepth
        Me.dpi = dpi
        Me.width = width
        Me.height = height
        Me.previewFormat = previewFormat
        Me.rotationAngle = rotationAngle
    End Sub
End Class

''' <summary>
''' The reply has no body members, so this call returns no image data. Its return only signals
''' completion, or it carries a fault back.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CreatePreviewImageResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class CreatePreviewImageResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' The body is docSession at Order 0 and rotationAngle at Order 1. It names no section, unlike
''' GetPreviewImageRequest.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RotateImages", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class RotateImagesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public docSession As DocumentSession
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public rotationAngle As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The angle is stored unchanged. Any normalisation would have to happen before this
    ''' constructor or on the service.
    ''' </summary>
    Public Sub New(ByVal docSession As DocumentSession, ByVal rotationAngle As Integer)
        MyBase.New
        Me.docSession = docSession
        Me.rotationAngle = rotationAngle
    End Sub
End Class

''' <summary>
''' This is an empty reply wrapper. RotateImages receives it and discards it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RotateImagesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class RotateImagesResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' This request has the same two members, in the same order, as DeleteSectionRequest. Only the
''' wrapper name GetPreviewImage makes the service treat it differently.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetPreviewImage", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetPreviewImageRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public docSession As DocumentSession
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public sectionID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal docSession As DocumentSession, ByVal sectionID As Integer)
        MyBase.New
        Me.docSession = docSession
        Me.sectionID = sectionID
    End Sub
End Class

''' <summary>
''' The GetPreviewImage convenience overload returns only the FileDownloadSession field of this
''' wrapper.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetPreviewImageResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetPreviewImageResponse
    
    ''' <summary>
    ''' The element is nillable, so a nil result becomes Nothing here.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetPreviewImageResult As FileDownloadSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetPreviewImageResult As FileDownloadSession)
        MyBase.New
        Me.GetPreviewImageResult = GetPreviewImageResult
    End Sub
End Class

''' <summary>
''' This is the proxy for IDocumentService. Each operation has two members. One takes and
''' returns the message contract and implements the interface. The other is a convenience
''' overload that copies its arguments into a new request, calls through the interface and
''' returns the single result field. Once the channel behind ClientBase faults, this client
''' cannot make further calls, so abort it and create a new one. Hand edits here are lost if the
''' service reference is regenerated.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class DocumentServiceClient
    Inherits System.ServiceModel.ClientBase(Of IDocumentService)
    Implements IDocumentService
    
    ''' <summary>
    ''' This uses the endpoint configured for IDocumentService. ClientBase throws when no such
    ''' endpoint, or more than one, is configured.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' This picks the endpoint by its name in configuration, so the string must match a
    ''' configured name exactly.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' The binding still comes from the named configuration entry, but this address string
    ''' replaces the configured address.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' This works like the string overload, except that it takes an EndpointAddress object. That
    ''' object can also carry an endpoint identity and address headers, not just a URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Nothing is read from configuration; the binding and address are used exactly as passed.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Advanced browsable state hides this member from IntelliSense under default filtering. It
    ''' exposes the raw request and response, and the convenience overload below reaches it
    ''' through the interface.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function OpenDocumentWithLogin(ByVal request As OpenDocumentWithLoginRequest) As OpenDocumentWithLoginResponse Implements IDocumentService.OpenDocumentWithLogin
        ' Channel is the IDocumentService proxy that ClientBase holds. If Open was not called
        ' first, the first call through it opens the client automatically.
        Return MyBase.Channel.OpenDocumentWithLogin(request)
    End Function
    
    ''' <summary>
    ''' username and password travel as plain members of the request message. Their protection on
    ''' the wire therefore depends on the binding's security settings, not on this code.
    ''' </summary>
    Public Function OpenDocumentWithLogin(ByVal username As String, ByVal password As String, ByVal organization As String, ByVal filecabinet As String, ByVal docId As Integer) As DocumentSession
        Dim inValue As OpenDocumentWithLoginRequest = New OpenDocumentWithLoginRequest
        inValue.username = username
        inValue.password = password
        inValue.organization = organization
        inValue.filecabinet = filecabinet
        inValue.docId = docId
        ' Calling through the interface rather than through Me reaches the message-contract
        ' member that implements it. Several of those members carry a different public name,
        ' such as IDocumentService_GetDocument. The interface call therefore reaches every
        ' operation the same way.
        Dim retVal As OpenDocumentWithLoginResponse = CType(Me,IDocumentService).OpenDocumentWithLogin(inValue)
        ' A nil result element in the reply comes back here as Nothing, unchecked.
        Return retVal.OpenDocumentWithLoginResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function OpenNewDocumentWithLogin(ByVal request As OpenNewDocumentWithLoginRequest) As OpenNewDocumentWithLoginResponse Implements IDocumentService.OpenNewDocumentWithLogin
        ' This forwards the raw request unchanged. Nothing is validated on this side.
        Return MyBase.Channel.OpenNewDocumentWithLogin(request)
    End Function
    
    ''' <summary>
    ''' This works like OpenDocumentWithLogin without the docId. The credentials and cabinet name
    ''' are copied into a new request and only the returned DocumentSession is handed back.
    ''' </summary>
    Public Function OpenNewDocumentWithLogin(ByVal username As String, ByVal password As String, ByVal organization As String, ByVal filecabinet As String) As DocumentSession
        Dim inValue As OpenNewDocumentWithLoginRequest = New OpenNewDocumentWithLoginRequest
        inValue.username = username
        inValue.password = password
        inValue.organization = organization
        inValue.filecabinet = filecabinet
        Dim retVal As OpenNewDocumentWithLoginResponse = CType(Me,IDocumentService).OpenNewDocumentWithLogin(inValue)
        Return retVal.OpenNewDocumentWithLoginResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function StoreDocument(ByVal request As StoreDocumentRequest) As StoreDocumentResponse Implements IDocumentService.StoreDocument
        ' Both overloads of StoreDocument end here. The raw request goes straight to the channel.
        Return MyBase.Channel.StoreDocument(request)
    End Function
    
    ''' <summary>
    ''' The parameter and field name indexFileds is kept as it stands. It must match the request
    ''' member name, or the assignment on the next lines would not compile.
    ''' </summary>
    Public Function StoreDocument(ByVal docSession As DocumentSession, ByVal files As Files, ByVal indexFileds As IndexFields) As Integer
        Dim inValue As StoreDocumentRequest = New StoreDocumentRequest
        inValue.docSession = docSession
        inValue.files = files
        inValue.indexFileds = indexFileds
        Dim retVal As StoreDocumentResponse = CType(Me,IDocumentService).StoreDocument(inValue)
        ' The Integer result comes back unchanged, with no check on its value.
        Return retVal.StoreDocumentResult
    End Function
    
    ''' <summary>
    ''' This member's name differs from the interface member. On this class, GetDocument
    ''' resolves only to the convenience overload, so sending a raw GetDocumentRequest needs a
    ''' cast to IDocumentService. CloseDocument, OpenNewDocument, GetInfo, Store,
    ''' UpdateDocumentFiles and OpenNewUnfiledDocument follow the same pattern.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDocumentService_GetDocument(ByVal request As GetDocumentRequest) As GetDocumentResponse Implements IDocumentService.GetDocument
        Return MyBase.Channel.GetDocument(request)
    End Function
    
    ''' <summary>
    ''' This member is reachable under the plain name GetDocument only because the raw member
    ''' implementing the interface is named IDocumentService_GetDocument.
    ''' </summary>
    Public Function GetDocument(ByVal docSession As DocumentSession) As DocumentResult
        Dim inValue As GetDocumentRequest = New GetDocumentRequest
        inValue.docSession = docSession
        Dim retVal As GetDocumentResponse = CType(Me,IDocumentService).GetDocument(inValue)
        Return retVal.GetDocumentResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDocumentService_CloseDocument(ByVal request As CloseDocumentRequest) As CloseDocumentResponse Implements IDocumentService.CloseDocument
        ' The raw CloseDocument member is reached from outside this class only through a cast to
        ' IDocumentService, or by its prefixed name.
        Return MyBase.Channel.CloseDocument(request)
    End Function
    
    Public Sub CloseDocument(ByVal docSession As DocumentSession)
        Dim inValue As CloseDocumentRequest = New CloseDocumentRequest
        inValue.docSession = docSession
        ' The reply is never read, but the interface member returns a response type, so the
        ' call is request-reply. It blocks until the service answers, and a service fault
        ' surfaces here as an exception.
        Dim retVal As CloseDocumentResponse = CType(Me,IDocumentService).CloseDocument(inValue)
    End Sub
    
    ''' <summary>
    ''' Unlike GetDocument, this raw member keeps the interface name. On this class, OpenDocument
    ''' therefore overloads on argument types: one request object, or a session plus an id.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function OpenDocument(ByVal request As OpenDocumentRequest) As OpenDocumentResponse Implements IDocumentService.OpenDocument
        Return MyBase.Channel.OpenDocument(request)
    End Function
    
    ''' <summary>
    ''' This opens a document from an existing FileCabinetSession and a docID. OpenDocumentWithLogin
    ''' instead sends credentials and a cabinet name.
    ''' </summary>
    Public Function OpenDocument(ByVal fcSession As FileCabinetSession, ByVal docID As Integer) As DocumentSession
        Dim inValue As OpenDocumentRequest = New OpenDocumentRequest
        inValue.fcSession = fcSession
        inValue.docID = docID
        Dim retVal As OpenDocumentResponse = CType(Me,IDocumentService).OpenDocument(inValue)
        Return retVal.OpenDocumentResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDocumentService_OpenNewDocument(ByVal request As OpenNewDocumentRequest) As OpenNewDocumentResponse Implements IDocumentService.OpenNewDocument
        Return MyBase.Channel.OpenNewDocument(request)
    End Function
    
    ''' <summary>
    ''' This takes only a cabinet session and returns the new DocumentSession from the reply, or
    ''' Nothing if the reply holds a nil element.
    ''' </summary>
    Public Function OpenNewDocument(ByVal fcSession As FileCabinetSession) As DocumentSession
        Dim inValue As OpenNewDocumentRequest = New OpenNewDocumentRequest
        inValue.fcSession = fcSession
        Dim retVal As OpenNewDocumentResponse = CType(Me,IDocumentService).OpenNewDocument(inValue)
        Return retVal.OpenNewDocumentResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDocumentService_GetInfo(ByVal request As GetInfoRequest) As GetInfoResponse Implements IDocumentService.GetInfo
        Return MyBase.Channel.GetInfo(request)
    End Function
    
    ''' <summary>
    ''' The DocumentInfo field is returned as read from the reply, without a check.
    ''' </summary>
    Public Function GetInfo(ByVal docSession As DocumentSession) As DocumentInfo
        Dim inValue As GetInfoRequest = New GetInfoRequest
        inValue.docSession = docSession
        Dim retVal As GetInfoResponse = CType(Me,IDocumentService).GetInfo(inValue)
        Return retVal.GetInfoResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function ModifyMetadata(ByVal request As ModifyMetadataRequest) As ModifyMetadataResponse Implements IDocumentService.ModifyMetadata
        Return MyBase.Channel.ModifyMetadata(request)
    End Function
    
    ''' <summary>
    ''' This is a Sub, so the reply is discarded. The call still blocks until the service answers
    ''' and raises any fault it returns.
    ''' </summary>
    Public Sub ModifyMetadata(ByVal docSession As DocumentSession, ByVal metaData As MetaData)
        Dim inValue As ModifyMetadataRequest = New ModifyMetadataRequest
        inValue.docSession = docSession
        inValue.metaData = metaData
        Dim retVal As ModifyMetadataResponse = CType(Me,IDocumentService).ModifyMetadata(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function AddStamp(ByVal request As AddStampRequest) As AddStampResponse Implements IDocumentService.AddStamp
        ' This passes the raw AddStamp request, including its dialogFields array, straight to the
        ' channel.
        Return MyBase.Channel.AddStamp(request)
    End Function
    
    ''' <summary>
    ''' section, layer, x and y go out as given with no range check here.
    ''' </summary>
    Public Sub AddStamp(ByVal docSession As DocumentSession, ByVal stamp As Stamp, ByVal dialogFields() As DialogField, ByVal section As Integer, ByVal layer As Integer, ByVal x As Integer, ByVal y As Integer)
        Dim inValue As AddStampRequest = New AddStampRequest
        inValue.docSession = docSession
        inValue.stamp = stamp
        inValue.dialogFields = dialogFields
        inValue.section = section
        inValue.layer = layer
        inValue.x = x
        inValue.y = y
        Dim retVal As AddStampResponse = CType(Me,IDocumentService).AddStamp(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function UploadFile(ByVal request As UploadFileRequest) As UploadFileResponse Implements IDocumentService.UploadFile
        Return MyBase.Channel.UploadFile(request)
    End Function
    
    ''' <summary>
    ''' This returns a FileUploadSession, not a DocumentSession. fileExtension is sent exactly as
    ''' given, with no normalisation.
    ''' </summary>
    Public Function UploadFile(ByVal docSession As DocumentSession, ByVal sectionID As Integer, ByVal fileExtension As String) As FileUploadSession
        Dim inValue As UploadFileRequest = New UploadFileRequest
        inValue.docSession = docSession
        inValue.sectionID = sectionID
        inValue.fileExtension = fileExtension
        Dim retVal As UploadFileResponse = CType(Me,IDocumentService).UploadFile(inValue)
        Return retVal.UploadFileResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDocumentService_Store(ByVal request As StoreRequest) As StoreResponse Implements IDocumentService.Store
        Return MyBase.Channel.Store(request)
    End Function
    
    ''' <summary>
    ''' This sends only the session and returns the Integer StoreResult from the reply.
    ''' </summary>
    Public Function Store(ByVal docSession As DocumentSession) As Integer
        Dim inValue As StoreRequest = New StoreRequest
        inValue.docSession = docSession
        Dim retVal As StoreResponse = CType(Me,IDocumentService).Store(inValue)
        Return retVal.StoreResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function StoreFromDialog(ByVal request As StoreFromDialogRequest) As StoreFromDialogResponse Implements IDocumentService.StoreFromDialog
        Return MyBase.Channel.StoreFromDialog(request)
    End Function
    
    ''' <summary>
    ''' This works like Store but also carries a DialogDefinition. The Integer result is returned
    ''' unchanged.
    ''' </summary>
    Public Function StoreFromDialog(ByVal docSession As DocumentSession, ByVal storeDialog As DialogDefinition) As Integer
        Dim inValue As StoreFromDialogRequest = New StoreFromDialogRequest
        inValue.docSession = docSession
        inValue.storeDialog = storeDialog
        Dim retVal As StoreFromDialogResponse = CType(Me,IDocumentService).StoreFromDialog(inValue)
        Return retVal.StoreFromDialogResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDocumentService_UpdateDocumentFiles(ByVal request As UpdateDocumentFilesRequest) As UpdateDocumentFilesResponse Implements IDocumentService.UpdateDocumentFiles
        Return MyBase.Channel.UpdateDocumentFiles(request)
    End Function
    
    ''' <summary>
    ''' The reply carries no result the caller sees. As with CloseDocument, a fault from the service
    ''' still surfaces here as an exception.
    ''' </summary>
    Public Sub UpdateDocumentFiles(ByVal docSession As DocumentSession)
        Dim inValue As UpdateDocumentFilesRequest = New UpdateDocumentFilesRequest
        inValue.docSession = docSession
        Dim retVal As UpdateDocumentFilesResponse = CType(Me,IDocumentService).UpdateDocumentFiles(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetSectionFile(ByVal request As GetSectionFileRequest) As GetSectionFileResponse Implements IDocumentService.GetSectionFile
        Return MyBase.Channel.GetSectionFile(request)
    End Function
    
    ''' <summary>
    ''' sectionID and sectionFileType go out unchecked. A sectionID of 0 is sent like any other
    ''' value.
    ''' </summary>
    Public Function GetSectionFile(ByVal docSession As DocumentSession, ByVal sectionID As Integer, ByVal sectionFileType As SectionFileType) As FileDownloadSession
        Dim inValue As GetSectionFileRequest = New GetSectionFileRequest
        inValue.docSession = docSession
        inValue.sectionID = sectionID
        inValue.sectionFileType = sectionFileType
        ' The cast routes the call through the interface member, which forwards it to
        ' Channel.GetSectionFile.
        Dim retVal As GetSectionFileResponse = CType(Me,IDocumentService).GetSectionFile(inValue)
        ' The FileDownloadSession returned here is the same type that OpenFileReadRequest
        ' carries.
        Return retVal.GetSectionFileResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function DeleteSection(ByVal request As DeleteSectionRequest) As DeleteSectionResponse Implements IDocumentService.DeleteSection
        Return MyBase.Channel.DeleteSection(request)
    End Function
    
    ''' <summary>
    ''' Although this is a Sub, the call waits for the DeleteSectionResponse. Any fault the service
    ''' returns is raised to the caller.
    ''' </summary>
    Public Sub DeleteSection(ByVal docSession As DocumentSession, ByVal sectionID As Integer)
        Dim inValue As DeleteSectionRequest = New DeleteSectionRequest
        inValue.docSession = docSession
        inValue.sectionID = sectionID
        Dim retVal As DeleteSectionResponse = CType(Me,IDocumentService).DeleteSection(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDocumentService_OpenNewUnfiledDocument(ByVal request As OpenNewUnfiledDocumentRequest) As OpenNewUnfiledDocumentResponse Implements IDocumentService.OpenNewUnfiledDocument
        Return MyBase.Channel.OpenNewUnfiledDocument(request)
    End Function
    
    ''' <summary>
    ''' Unlike OpenNewDocument, this starts from a ClientServiceSession instead of a
    ''' FileCabinetSession.
    ''' </summary>
    Public Function OpenNewUnfiledDocument(ByVal clientSession As ClientServiceSession) As DocumentSession
        Dim inValue As OpenNewUnfiledDocumentRequest = New OpenNewUnfiledDocumentRequest
        inValue.clientSession = clientSession
        Dim retVal As OpenNewUnfiledDocumentResponse = CType(Me,IDocumentService).OpenNewUnfiledDocument(inValue)
        Return retVal.OpenNewUnfiledDocumentResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function StoreUnfiledDocument(ByVal request As StoreUnfiledDocumentRequest) As StoreUnfiledDocumentResponse Implements IDocumentService.StoreUnfiledDocument
        Return MyBase.Channel.StoreUnfiledDocument(request)
    End Function
    
    ''' <summary>
    ''' The three arguments fill the request in Order sequence, and only the Integer result of the
    ''' reply is returned.
    ''' </summary>
    Public Function StoreUnfiledDocument(ByVal fileCabinetSession As FileCabinetSession, ByVal docSession As DocumentSession, ByVal metaData As MetaData) As Integer
        Dim inValue As StoreUnfiledDocumentRequest = New StoreUnfiledDocumentRequest
        inValue.fileCabinetSession = fileCabinetSession
        inValue.docSession = docSession
        inValue.metaData = metaData
        Dim retVal As StoreUnfiledDocumentResponse = CType(Me,IDocumentService).StoreUnfiledDocument(inValue)
        Return retVal.StoreUnfiledDocumentResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function StoreUnfiledFromDialog(ByVal request As StoreUnfiledFromDialogRequest) As StoreUnfiledFromDialogResponse Implements IDocumentService.StoreUnfiledFromDialog
        Return MyBase.Channel.StoreUnfiledFromDialog(request)
    End Function
    
    ''' <summary>
    ''' This mirrors StoreUnfiledDocument, but sends a DialogDefinition in place of MetaData.
    ''' </summary>
    Public Function StoreUnfiledFromDialog(ByVal fileCabinetSession As FileCabinetSession, ByVal docSession As DocumentSession, ByVal storeDialog As DialogDefinition) As Integer
        Dim inValue As StoreUnfiledFromDialogRequest = New StoreUnfiledFromDialogRequest
        inValue.fileCabinetSession = fileCabinetSession
        inValue.docSession = docSession
        inValue.storeDialog = storeDialog
        Dim retVal As StoreUnfiledFromDialogResponse = CType(Me,IDocumentService).StoreUnfiledFromDialog(inValue)
        Return retVal.StoreUnfiledFromDialogResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CreatePreviewImage(ByVal request As CreatePreviewImageRequest) As CreatePreviewImageResponse Implements IDocumentService.CreatePreviewImage
        Return MyBase.Channel.CreatePreviewImage(request)
    End Function
    
    ''' <summary>
    ''' colorDepth, dpi, width, height and rotationAngle are passed through unchanged. Nothing
    ''' on this side checks their ranges, and an omitted value would travel as 0.
    ''' </summary>
    Public Sub CreatePreviewImage(ByVal docSession As DocumentSession, ByVal colorDepth As Integer, ByVal dpi As Integer, ByVal width As Integer, ByVal height As Integer, ByVal previewFormat As PreviewFormat, ByVal rotationAngle As Integer)
        Dim inValue As CreatePreviewImageRequest = New CreatePreviewImageRequest
        inValue.docSession = docSession
        inValue.colorDepth = colorDepth
        inValue.dpi = dpi
        inValue.width = width
        inValue.height = height
        inValue.previewFormat = previewFormat
        inValue.rotationAngle = rotationAngle
        ' The reply has no members and is dropped. This Sub only confirms that the service
        ' answered without a fault.
        Dim retVal As CreatePreviewImageResponse = CType(Me,IDocumentService).CreatePreviewImage(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function RotateImages(ByVal request As RotateImagesRequest) As RotateImagesResponse Implements IDocumentService.RotateImages
        Return MyBase.Channel.RotateImages(request)
    End Function
    
    ''' <summary>
    ''' The angle is sent as given, with no range or step check here.
    ''' </summary>
    Public Sub RotateImages(ByVal docSession As DocumentSession, ByVal rotationAngle As Integer)
        Dim inValue As RotateImagesRequest = New RotateImagesRequest
        inValue.docSession = docSession
        inValue.rotationAngle = rotationAngle
        ' The empty reply is discarded. A fault from the service still reaches the caller as an
        ' exception.
        Dim retVal As RotateImagesResponse = CType(Me,IDocumentService).RotateImages(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetPreviewImage(ByVal request As GetPreviewImageRequest) As GetPreviewImageResponse Implements IDocumentService.GetPreviewImage
        Return MyBase.Channel.GetPreviewImage(request)
    End Function
    
    ''' <summary>
    ''' Both values pass through unchecked. This works like GetSectionFile without a file-type
    ''' argument.
    ''' </summary>
    Public Function GetPreviewImage(ByVal docSession As DocumentSession, ByVal sectionID As Integer) As FileDownloadSession
        Dim inValue As GetPreviewImageRequest = New GetPreviewImageRequest
        inValue.docSession = docSession
        inValue.sectionID = sectionID
        Dim retVal As GetPreviewImageResponse = CType(Me,IDocumentService).GetPreviewImage(inValue)
        ' The result is returned without a check. A nil result element in the reply reaches
        ' the caller as Nothing.
        Return retVal.GetPreviewImageResult
    End Function
End Class

''' <summary>
''' DocumentServiceClient has no member that builds this request. Its wrapper name, OpenFileRead, is
''' not among the operations that the client above implements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="OpenFileRead", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class OpenFileReadRequest
    
    ''' <summary>
    ''' Request and reply both hold a FileDownloadSession under the element name fileSession.
    ''' Only the wrapper name tells them apart.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fileSession As FileDownloadSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The session is copied in as given. A Nothing value is still sent as a nil fileSession
    ''' element.
    ''' </summary>
    Public Sub New(ByVal fileSession As FileDownloadSession)
        MyBase.New
        Me.fileSession = fileSession
    End Sub
End Class

''' <summary>
''' The reply's body matches the request's: a single nillable FileDownloadSession at Order 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="OpenFileReadResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class OpenFileReadResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fileSession As FileDownloadSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' This sets the reply's fileSession directly. The value is stored without a check.
    ''' </summary>
    Public Sub New(ByVal fileSession As FileDownloadSession)
        MyBase.New
        Me.fileSession = fileSession
    End Sub
End Class
