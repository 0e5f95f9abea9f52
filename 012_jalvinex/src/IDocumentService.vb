Option Strict On
Option Explicit On


''' <summary>
''' IDocumentService is the name the client endpoint configuration is looked up by. SessionMode
''' NotAllowed makes every call independent of the others.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IDocumentService", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)> _
Public Interface IDocumentService

    ''' <summary>
    ''' The first five operations use actions under ISimpleDocumentService, not
    ''' IDocumentService. The service matches on the action, not the interface name, so these
    ''' strings must stay as written.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISimpleDocumentService/OpenDocumentWithLogin", ReplyAction:="http://tempuri.org/ISimpleDocumentService/OpenDocumentWithLoginResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function OpenDocumentWithLogin(ByVal request As OpenDocumentWithLoginRequest) As OpenDocumentWithLoginResponse

    ''' <summary>
    ''' Still under the ISimpleDocumentService prefix, so this call is routed by that string even
    ''' though the method sits in IDocumentService; changing only the method name leaves the wire
    ''' action unchanged, and changing the action breaks matching with the service.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISimpleDocumentService/OpenNewDocumentWithLogin", ReplyAction:="http://tempuri.org/ISimpleDocumentService/OpenNewDocumentWithLoginResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function OpenNewDocumentWithLogin(ByVal request As OpenNewDocumentWithLoginRequest) As OpenNewDocumentWithLoginResponse

    ''' <summary>
    ''' Since no session joins calls on the channel, whatever links this store to an earlier open
    ''' call has to travel inside StoreDocumentRequest itself; reusing the same proxy gives the
    ''' service no shared state between the two calls.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISimpleDocumentService/StoreDocument", ReplyAction:="http://tempuri.org/ISimpleDocumentService/StoreDocumentResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function StoreDocument(ByVal request As StoreDocumentRequest) As StoreDocumentResponse

    ''' <summary>
    ''' XmlSerializerFormat means the request and response types are written by XmlSerializer rather
    ''' than DataContractSerializer, so their public members and any XML attributes on them define
    ''' the wire shape, and renaming a public property renames its element.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISimpleDocumentService/GetDocument", ReplyAction:="http://tempuri.org/ISimpleDocumentService/GetDocumentResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetDocument(ByVal request As GetDocumentRequest) As GetDocumentResponse

    ''' <summary>
    ''' The prefix an operation uses comes only from its Action and ReplyAction strings, not from
    ''' where it is declared, so reordering these methods has no effect on the wire; CloseDocument
    ''' stays an ISimpleDocumentService action wherever it appears.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISimpleDocumentService/CloseDocument", ReplyAction:="http://tempuri.org/ISimpleDocumentService/CloseDocumentResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function CloseDocument(ByVal request As CloseDocumentRequest) As CloseDocumentResponse

    ''' <summary>
    ''' From here on the action URIs use the IDocumentService prefix.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/OpenDocument", ReplyAction:="http://tempuri.org/IDocumentService/OpenDocumentResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function OpenDocument(ByVal request As OpenDocumentRequest) As OpenDocumentResponse

    ''' <summary>
    ''' Each Action must be unique within the contract, because WCF dispatches an incoming message
    ''' by its action header and rejects a contract in which two operations share one;
    ''' OpenNewDocument and OpenNewDocumentWithLogin differ in both prefix and name.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/OpenNewDocument", ReplyAction:="http://tempuri.org/IDocumentService/OpenNewDocumentResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function OpenNewDocument(ByVal request As OpenNewDocumentRequest) As OpenNewDocumentResponse

    ''' <summary>
    ''' All operations use XmlSerializer and the same three known types. A new operation needs
    ''' the same attribute set for those types to serialize.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/GetInfo", ReplyAction:="http://tempuri.org/IDocumentService/GetInfoResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetInfo(ByVal request As GetInfoRequest) As GetInfoResponse

    ''' <summary>
    ''' ServiceKnownType lets a member declared as a base type or Object carry an instance of
    ''' ProperyEnumerator, SessionBase or DataObject; without it XmlSerializer refuses the
    ''' unexpected runtime type when the message is written.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/ModifyMetadata", ReplyAction:="http://tempuri.org/IDocumentService/ModifyMetadataResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function ModifyMetadata(ByVal request As ModifyMetadataRequest) As ModifyMetadataResponse

    ''' <summary>
    ''' IsOneWay is not set, so each of these functions is request-reply: the caller blocks until a
    ''' message with the matching ReplyAction comes back, the channel times out, or a fault arrives
    ''' and is raised as an exception.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/AddStamp", ReplyAction:="http://tempuri.org/IDocumentService/AddStampResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function AddStamp(ByVal request As AddStampRequest) As AddStampResponse

    ''' <summary>
    ''' The GeneratedCode attribute marks this interface as produced by the ServiceModel tooling
    ''' from service metadata; hand changes here, such as another known type, are lost and must be
    ''' made again if the contract is regenerated.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/UploadFile", ReplyAction:="http://tempuri.org/IDocumentService/UploadFileResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function UploadFile(ByVal request As UploadFileRequest) As UploadFileResponse

    ''' <summary>
    ''' Store and StoreDocument are different operations with different actions and request types;
    ''' the caller chooses between them by which request object it builds, and the service cannot
    ''' confuse them because their action strings differ.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/Store", ReplyAction:="http://tempuri.org/IDocumentService/StoreResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function Store(ByVal request As StoreRequest) As StoreResponse

    ''' <summary>
    ''' WCF does not allow two operations with the same name in one contract unless a Name override
    ''' is given, which is why each variant, such as the dialog form here, has its own method name
    ''' as well as its own action.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/StoreFromDialog", ReplyAction:="http://tempuri.org/IDocumentService/StoreFromDialogResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function StoreFromDialog(ByVal request As StoreFromDialogRequest) As StoreFromDialogResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/UpdateDocumentFiles", ReplyAction:="http://tempuri.org/IDocumentService/UpdateDocumentFilesResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function UpdateDocumentFiles(ByVal request As UpdateDocumentFilesRequest) As UpdateDocumentFilesResponse

    ''' <summary>
    ''' Like every operation here it takes a single request object and returns a single response
    ''' object, so extra inputs or outputs are added as members of GetSectionFileRequest or
    ''' GetSectionFileResponse rather than as new parameters.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/GetSectionFile", ReplyAction:="http://tempuri.org/IDocumentService/GetSectionFileResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetSectionFile(ByVal request As GetSectionFileRequest) As GetSectionFileResponse

    ''' <summary>
    ''' The reply for DeleteSection carries its own ReplyAction; a response that reports nothing
    ''' still has to arrive under that action before the client call returns.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/DeleteSection", ReplyAction:="http://tempuri.org/IDocumentService/DeleteSectionResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function DeleteSection(ByVal request As DeleteSectionRequest) As DeleteSectionResponse

    ''' <summary>
    ''' The unfiled operations are separate actions with their own request and response types.
    ''' They are not overloads of the filed ones.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/OpenNewUnfiledDocument", ReplyAction:="http://tempuri.org/IDocumentService/OpenNewUnfiledDocumentResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function OpenNewUnfiledDocument(ByVal request As OpenNewUnfiledDocumentRequest) As OpenNewUnfiledDocumentResponse

    ''' <summary>
    ''' StoreUnfiledDocument is paired by name with OpenNewUnfiledDocument, but with no session,
    ''' nothing in the contract forces them to be called in that order; any link between them has to
    ''' be carried in the request data.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/StoreUnfiledDocument", ReplyAction:="http://tempuri.org/IDocumentService/StoreUnfiledDocumentResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function StoreUnfiledDocument(ByVal request As StoreUnfiledDocumentRequest) As StoreUnfiledDocumentResponse

    ''' <summary>
    ''' The known types declared on this operation apply only to its own messages, so a new type
    ''' that has to appear in the unfiled requests must be added to each of these operations
    ''' separately.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/StoreUnfiledFromDialog", ReplyAction:="http://tempuri.org/IDocumentService/StoreUnfiledFromDialogResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function StoreUnfiledFromDialog(ByVal request As StoreUnfiledFromDialogRequest) As StoreUnfiledFromDialogResponse

    ''' <summary>
    ''' A serialization failure in the preview request or response, such as an unknown runtime type,
    ''' surfaces on the client as an exception from this call rather than as an empty response.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/CreatePreviewImage", ReplyAction:="http://tempuri.org/IDocumentService/CreatePreviewImageResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function CreatePreviewImage(ByVal request As CreatePreviewImageRequest) As CreatePreviewImageResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/RotateImages", ReplyAction:="http://tempuri.org/IDocumentService/RotateImagesResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function RotateImages(ByVal request As RotateImagesRequest) As RotateImagesResponse

    ''' <summary>
    ''' Last operation in the contract; an operation appended after it needs its own unique Action
    ''' and ReplyAction pair, the XmlSerializerFormat attribute and the same three ServiceKnownType
    ''' entries to match the rest of the interface.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocumentService/GetPreviewImage", ReplyAction:="http://tempuri.org/IDocumentService/GetPreviewImageResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetPreviewImage(ByVal request As GetPreviewImageRequest) As GetPreviewImageResponse

End Interface
