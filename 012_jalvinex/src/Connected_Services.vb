' Declares the client-side WCF contracts for three remote services and the enums their messages
' carry. Each operation takes one request object and returns one response object, so every call is
' a single request/reply exchange that the server routes by its Action string. All three contracts
' forbid channel sessions, so the transport does not link one call to the next. Any state that
' joins calls, such as an open search or an open file, must travel inside the request and response
' messages. Every operation uses XmlSerializer and declares the same three extra known types, and
' the enums go over the wire as member names.
Option Strict On
Option Explicit On


''' <summary>
''' Client endpoints find this contract through ConfigurationName, so an endpoint's contract setting
''' in configuration must equal this name exactly, or the proxy cannot find its endpoint. With
''' SessionMode.NotAllowed, WCF refuses any binding that can only work with a session when the
''' channel is built. Datagram-style bindings, such as basic HTTP, fit this contract.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IFileCabinetService", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)> _
Public Interface IFileCabinetService

    ''' <summary>
    ''' The server dispatches on the Action value, not on the method name. Renaming the method
    ''' therefore leaves routing unchanged, but editing the Action string breaks it.
    ''' XmlSerializerFormat means the request and response shapes follow XmlSerializer attributes
    ''' rather than DataContract ones. The ServiceKnownType entries let a member typed as a base
    ''' class or Object carry SessionBase, DataObject or ProperyEnumerator instances. Any other
    ''' derived type fails to serialize.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/Connect", ReplyAction:="http://tempuri.org/IFileCabinetService/ConnectResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function Connect(ByVal request As ConnectRequest) As ConnectResponse

    ''' <summary>
    ''' Known types are declared per operation. Adding a type to one operation does not extend it to
    ''' the others, so a new derived type has to be listed on every operation whose messages may
    ''' carry it.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/Disconnect", ReplyAction:="http://tempuri.org/IFileCabinetService/DisconnectResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function Disconnect(ByVal request As DisconnectRequest) As DisconnectResponse

    ''' <summary>
    ''' Like every operation here, this is a plain request/reply exchange. Because the contract
    ''' allows no session, the server has nothing to correlate it with earlier calls except what the
    ''' request itself contains.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetAllFields", ReplyAction:="http://tempuri.org/IFileCabinetService/GetAllFieldsResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetAllFields(ByVal request As GetAllFieldsRequest) As GetAllFieldsResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetFCDialogs", ReplyAction:="http://tempuri.org/IFileCabinetService/GetFCDialogsResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetFCDialogs(ByVal request As GetFCDialogsRequest) As GetFCDialogsResponse

    ''' <summary>
    ''' The request and response classes are wrapper types. Fields added to them change the XML body
    ''' that XmlSerializer writes, so both sides must agree on those classes as well as on this
    ''' Action pair.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetDialogsByType", ReplyAction:="http://tempuri.org/IFileCabinetService/GetDialogsByTypeResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetDialogsByType(ByVal request As GetDialogsByTypeRequest) As GetDialogsByTypeResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetFCDialogDefinition", ReplyAction:="http://tempuri.org/IFileCabinetService/GetFCDialogDefinitionResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetFCDialogDefinition(ByVal request As GetFCDialogDefinitionRequest) As GetFCDialogDefinitionResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetInfoDialogForDialog", ReplyAction:="http://tempuri.org/IFileCabinetService/GetInfoDialogForDialogResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetInfoDialogForDialog(ByVal request As GetInfoDialogForDialogRequest) As GetInfoDialogForDialogResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetResultDialogForDialog", ReplyAction:="http://tempuri.org/IFileCabinetService/GetResultDialogForDialogResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetResultDialogForDialog(ByVal request As GetResultDialogForDialogRequest) As GetResultDialogForDialogResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetSelectList", ReplyAction:="http://tempuri.org/IFileCabinetService/GetSelectListResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetSelectList(ByVal request As GetSelectListRequest) As GetSelectListResponse

    ''' <summary>
    ''' The reply arrives only after the server has handled the request, because the operation is
    ''' not marked one-way. A fault raised on the server therefore surfaces here as an exception on
    ''' the calling thread.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/DeleteDocument", ReplyAction:="http://tempuri.org/IFileCabinetService/DeleteDocumentResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function DeleteDocument(ByVal request As DeleteDocumentRequest) As DeleteDocumentResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFileCabinetService/GetAvailableFileCabinetStamps", ReplyAction:="http://tempuri.org/IFileCabinetService/GetAvailableFileCabinetStampsResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetAvailableFileCabinetStamps(ByVal request As GetAvailableFileCabinetStampsRequest) As GetAvailableFileCabinetStampsResponse

End Interface

''' <summary>
''' This second contract follows the same rules as the first: a configuration name that endpoints
''' must match, no sessions, XmlSerializer bodies and the same three known types on each operation.
''' </summary>
<System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IFilesService", SessionMode:=System.ServiceModel.SessionMode.NotAllowed), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")> _
Public Interface IFilesService

    ''' <summary>
    ''' The contract puts no order on OpenFileRead, NextFileBlock and CloseFile. Since sessions are
    ''' not allowed, whatever links these calls to one open file can only come from data the
    ''' messages carry.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFilesService/OpenFileRead", ReplyAction:="http://tempuri.org/IFilesService/OpenFileReadResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function OpenFileRead(ByVal request As OpenFileReadRequest) As OpenFileReadResponse

    ''' <summary>
    ''' The same rule holds on the write side. OpenFileWrite, WriteBlock and CloseFile are
    ''' independent exchanges as far as WCF is concerned.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFilesService/OpenFileWrite", ReplyAction:="http://tempuri.org/IFilesService/OpenFileWriteResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function OpenFileWrite(ByVal request As OpenFileWriteRequest) As OpenFileWriteResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFilesService/CloseFile", ReplyAction:="http://tempuri.org/IFilesService/CloseFileResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function CloseFile(ByVal request As CloseFileRequest) As CloseFileResponse

    ''' <summary>
    ''' Each call is its own request/reply round trip. Moving a file block by block costs one
    ''' exchange per call, plus whatever opening and closing take.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFilesService/NextFileBlock", ReplyAction:="http://tempuri.org/IFilesService/NextFileBlockResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function NextFileBlock(ByVal request As NextFileBlockRequest) As NextFileBlockResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFilesService/WriteBlock", ReplyAction:="http://tempuri.org/IFilesService/WriteBlockResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function WriteBlock(ByVal request As WriteBlockRequest) As WriteBlockResponse

End Interface

''' <summary>
''' This third contract covers searches and their result lists. It shares the configuration, session
''' and serializer rules of the other two.
''' </summary>
<System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IResultListService", SessionMode:=System.ServiceModel.SessionMode.NotAllowed), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")> _
Public Interface IResultListService

    ''' <summary>
    ''' Search and DialogSearch have distinct Action strings, so the server routes them separately
    ''' even if their request shapes were alike.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/Search", ReplyAction:="http://tempuri.org/IResultListService/SearchResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function Search(ByVal request As SearchRequest) As SearchResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/DialogSearch", ReplyAction:="http://tempuri.org/IResultListService/DialogSearchResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function DialogSearch(ByVal request As DialogSearchRequest) As DialogSearchResponse

    ''' <summary>
    ''' Without a session, WCF never closes anything on the server when the client proxy is closed
    ''' or dropped. Any search held open on the server depends on an explicit CloseSearch call.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/CloseSearch", ReplyAction:="http://tempuri.org/IResultListService/CloseSearchResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function CloseSearch(ByVal request As CloseSearchRequest) As CloseSearchResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/GetResultSchema", ReplyAction:="http://tempuri.org/IResultListService/GetResultSchemaResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetResultSchema(ByVal request As GetResultSchemaRequest) As GetResultSchemaResponse

    ''' <summary>
    ''' The contract carries no link between this call and the block-fetching operations. Any effect
    ''' it has on later GetNextResultBlock or GetFirstBlock calls rests on the server and on data in
    ''' the messages.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/SetBlockSize", ReplyAction:="http://tempuri.org/IResultListService/SetBlockSizeResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function SetBlockSize(ByVal request As SetBlockSizeRequest) As SetBlockSizeResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/GetNextResultBlock", ReplyAction:="http://tempuri.org/IResultListService/GetNextResultBlockResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetNextResultBlock(ByVal request As GetNextResultBlockRequest) As GetNextResultBlockResponse

    ''' <summary>
    ''' Paging backwards is a separate operation with its own Action. The client selects the
    ''' direction by which method it calls, not by a request field checked here.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/GetPreviousResultBlock", ReplyAction:="http://tempuri.org/IResultListService/GetPreviousResultBlockResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetPreviousResultBlock(ByVal request As GetPreviousResultBlockRequest) As GetPreviousResultBlockResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/GetResults", ReplyAction:="http://tempuri.org/IResultListService/GetResultsResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetResults(ByVal request As GetResultsRequest) As GetResultsResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/GetFirstBlock", ReplyAction:="http://tempuri.org/IResultListService/GetFirstBlockResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetFirstBlock(ByVal request As GetFirstBlockRequest) As GetFirstBlockResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/GetLastBlock", ReplyAction:="http://tempuri.org/IResultListService/GetLastBlockResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetLastBlock(ByVal request As GetLastBlockRequest) As GetLastBlockResponse

    ''' <summary>
    ''' This operation is declared the same way as the block operations, as a separate exchange with
    ''' its own request and response types.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IResultListService/GetResultsCount", ReplyAction:="http://tempuri.org/IResultListService/GetResultsCountResponse"), _
     System.ServiceModel.XmlSerializerFormatAttribute(), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject)), _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator))> _
    Function GetResultsCount(ByVal request As GetResultsCountRequest) As GetResultsCountResponse

End Interface

''' <summary>
''' The namespace string is split over two lines and joined with an ampersand. The joined text must
''' match the server's schema namespace exactly, or the enum type will not be recognized.
''' XmlSerializer reads enum values by name, so a reply naming any format other than the one member
''' here throws during deserialization.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts")> _
Public Enum PreviewFormat As Integer
    ''' <summary>
    ''' As the zero value, Bmp is what an unassigned PreviewFormat field holds. It is therefore what
    ''' gets sent when the caller sets nothing.
    ''' </summary>
    Bmp = 0
End Enum

''' <summary>
''' Values run from 0 to 42 without gaps in declared order. They matter only to code that casts,
''' because the XML carries names. For example, CInt(ProductTypes.GAPI) is 34 locally, but the wire
''' text is GAPI.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.Common")> _
Public Enum ProductTypes As Integer
    ''' <summary>
    ''' DefaultApplication is the zero value, so an unassigned ProductTypes field holds it.
    ''' </summary>
    DefaultApplication = 0
    AdminTool = 1
    ContentServer = 2
    ProcessServer = 3
    SettingsServer = 4
    SAPHttpServer = 5
    WebInstanceServer = 6
    COLDREAD = 7
    AutoIndex = 8
    DocuWareClient = 9
    Recognition = 10
    InternetServer = 11
    DocuWareBusinessClient = 12
    CDMaker = 13
    LINK = 14
    ConnectR3 = 15
    CDSERVICE = 16
    ActiveImport = 17
    Administrator = 18
    DocuWareSite = 19
    ConnectNotes = 20
    Reader = 21
    ISISPro = 22
    ContentFolder = 23
    ConnectSPS = 24
    TIFFMAKER = 25
    DW4AdminTool = 26
    ActiveImportEnh = 27
    Viewer = 28
    RecognitionEnh = 29
    ConnectToECopy = 30
    SqlServerClient = 31
    OfficeAddIn = 32
    MAPISupport = 33
    GAPI = 34
    ROWebInstanceClient = 35
    RWWebInstanceClient = 36
    WebInstanceClient = 37
    CONNECTToRicoh = 38
    CONNECTToToshiba = 39
    CONNECTToXerox = 40
    CONNECTToSharp = 41
    CONNECTToMOSS = 42
End Enum

''' <summary>
''' The members are bracketed because And and Or are Visual Basic keywords. The brackets are not
''' part of the name, so XmlSerializer writes them as And and Or.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.Command.FileCabinet")> _
Public Enum SearchMode As Integer
    ''' <summary>
    ''' And is the zero value, so a SearchMode left unassigned behaves as And.
    ''' </summary>
    [And] = 0
    [Or] = 1
End Enum

''' <summary>
''' Renaming any member here changes the text sent on the wire. This holds for every enum in this
''' file, because XmlSerializer maps members by name.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.Document")> _
Public Enum SectionFileType As Integer
    ''' <summary>
    ''' Original is the zero value and the default for an unassigned field.
    ''' </summary>
    Original = 0
    Thumbnail = 1
    VoiceAnnotation = 2
End Enum

''' <summary>
''' A received SortOrder is read from its name. An unknown name in a reply throws instead of falling
''' back to Ascending.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.Common")> _
Public Enum SortOrder As Integer
    ''' <summary>
    ''' Ascending is the zero value, so an unassigned sort order sends Ascending.
    ''' </summary>
    Ascending = 0
    Descending = 1
End Enum

''' <summary>
''' Public and Private are keywords and need brackets, but they serialize without them.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts")> _
Public Enum StampScope As Integer
    [Public] = 0
    [Private] = 1
    ''' <summary>
    ''' All is a member of its own with value 2, not a combination of the other two. The enum has no
    ''' Flags attribute, and Public Or Private is 0 Or 1, which equals 1, the value of Private.
    ''' </summary>
    All = 2
End Enum

''' <summary>
''' StampType has three members numbered from zero in declared order. Text is the default for an
''' unassigned field.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.Settings")> _
Public Enum StampType As Integer
    Text = 0
    Image = 1
    Freehand = 2
End Enum

''' <summary>
''' Members are numbered 0 to 10 in declared order and cross the wire by name.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.FileCabinet")> _
Public Enum SystemFields As Integer
    DocId = 0
    DiskNo = 1
    PageCount = 2
    StoreDate = 3
    StoreUser = 4
    LastModifiedDate = 5
    LastAccessDate = 6
    LastModifiedUser = 7
    ''' <summary>
    ''' Despite its name, this member is one value in a consecutive list, not a bitmask. For
    ''' example, DiskNo Or PageCount is 1 Or 2, which equals 3 and reads back as StoreDate.
    ''' </summary>
    Flags = 8
    LastAccessUser = 9
    ''' <summary>
    ''' Offset is the highest value. A cast from any integer above 10, or below 0, gives a value
    ''' with no named member, and XmlSerializer cannot write it.
    ''' </summary>
    Offset = 10
End Enum
