' Declares the client-side WCF service contract with nine request/response operations: login and
' logoff, a licence check, listing file cabinets, stamps and dialogs, and fetching a stamp dialog,
' a stamp picture or a dialog definition. Each operation takes one request message object and
' returns one response object. Each is also marked to use XmlSerializer instead of the default
' data contract serializer. Sessions are not allowed, so no WCF session ties a Login call to later
' calls.
Option Strict On
Option Explicit On



''' <summary>
''' ConfigurationName is the contract name that a client endpoint in the application configuration
''' must reference. SessionMode.NotAllowed means this contract cannot be used over a binding that
''' requires sessions.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IDWService", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)> _
Public Interface IDWService

    ''' <summary>
    ''' The Action and ReplyAction strings become the SOAP action headers and must match what the
    ''' server expects. The three ServiceKnownType entries let the serializer handle those types
    ''' inside messages even where a member is declared with a more general type.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/Login", ReplyAction:="http://tempuri.org/IDWService/LoginResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function Login(ByVal request As LoginRequest) As LoginResponse

    ''' <summary>
    ''' Logoff has the same serializer and known-type setup as Login. Its request and response
    ''' classes define what actually goes over the wire.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/Logoff", ReplyAction:="http://tempuri.org/IDWService/LogoffResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function Logoff(ByVal request As LogoffRequest) As LogoffResponse

    ''' <summary>
    ''' HasValidLicense, like every operation here, is a synchronous call that blocks until the
    ''' reply arrives or the channel faults.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/HasValidLicense", ReplyAction:="http://tempuri.org/IDWService/HasValidLicenseResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function HasValidLicense(ByVal request As HasValidLicenseRequest) As HasValidLicenseResponse

    ''' <summary>
    ''' If an Action string changes here and the server does not change with it, the service rejects
    ''' or misroutes the call.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/GetAvailableFileCabinets", ReplyAction:="http://tempuri.org/IDWService/GetAvailableFileCabinetsResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetAvailableFileCabinets(ByVal request As GetAvailableFileCabinetsRequest) As GetAvailableFileCabinetsResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/GetAvailableStamps", ReplyAction:="http://tempuri.org/IDWService/GetAvailableStampsResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetAvailableStamps(ByVal request As GetAvailableStampsRequest) As GetAvailableStampsResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/GetStampDialog", ReplyAction:="http://tempuri.org/IDWService/GetStampDialogResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetStampDialog(ByVal request As GetStampDialogRequest) As GetStampDialogResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/GetStampPicture", ReplyAction:="http://tempuri.org/IDWService/GetStampPictureResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetStampPicture(ByVal request As GetStampPictureRequest) As GetStampPictureResponse

    ''' <summary>
    ''' Each request type is a message wrapper. A new operation needs the same set of attributes so
    ''' that it serializes the same way as the others.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/GetDialogs", ReplyAction:="http://tempuri.org/IDWService/GetDialogsResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetDialogs(ByVal request As GetDialogsRequest) As GetDialogsResponse

    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDWService/GetDialogDefinition", ReplyAction:="http://tempuri.org/IDWService/GetDialogDefinitionResponse"),
     System.ServiceModel.XmlSerializerFormatAttribute(),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProperyEnumerator)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SessionBase)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(DataObject))> _
    Function GetDialogDefinition(ByVal request As GetDialogDefinitionRequest) As GetDialogDefinitionResponse

End Interface
