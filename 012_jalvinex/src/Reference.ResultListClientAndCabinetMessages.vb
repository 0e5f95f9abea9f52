' Calls a remote result-list service over WCF and defines the request and reply messages for
' file-cabinet operations: connecting, disconnecting, reading fields and dialogs, select lists,
' deleting documents and listing stamps. ResultListServiceClient pairs each service operation with
' two members. A message-level member hands a request object to the channel. A parameter-level
' method fills that request, dispatches it through the interface and unwraps the single result
' field. A search, given a FileCabinetSession, yields a ResultListSession, and every other
' result-list method takes that session as its only handle, so a caller searches first, then reads
' schema, count or blocks, and closes the search last.
Option Strict On
Option Explicit On



''' <summary>
''' Proxy for the result-list contract. ClientBase owns the channel and its open, close and abort
''' lifetime, so an instance should be closed or aborted when finished, and an instance whose
''' channel has faulted cannot be reused for further calls.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class ResultListServiceClient
    Inherits System.ServiceModel.ClientBase(Of jalvinex.IResultListService)
    Implements jalvinex.IResultListService
    
    ''' <summary>
    ''' Uses the endpoint configured for this contract in the application configuration; ClientBase
    ''' fails when the configuration holds no such endpoint or more than one without a name being
    ''' given.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Picks the configured endpoint whose name matches, taking its binding and behaviors from
    ''' configuration.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Same as the named-endpoint form, but the address string replaces the configured address and
    ''' must be a valid absolute URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Takes the address as an EndpointAddress, which can also carry identity and headers, while
    ''' binding and behaviors still come from the named configuration.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Builds the endpoint entirely in code from a binding and an address, so no configuration
    ''' entry is needed.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Message-level form of Search, hidden from editor completion lists; callers normally use the
    ''' parameter overload below, which builds this request for them.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function Search(ByVal request As jalvinex.SearchRequest) As jalvinex.SearchResponse Implements jalvinex.IResultListService.Search
        ' Sends the request over the channel ClientBase creates and blocks until the reply
        ' arrives; transport errors and service faults come back as exceptions from this call.
        Return MyBase.Channel.Search(request)
    End Function
    
    ''' <summary>
    ''' Wraps the three arguments into a SearchRequest and returns the ResultListSession that
    ''' identifies the result set on the service; that session is what every paging, schema, count
    ''' and close method in this class needs.
    ''' </summary>
    Public Function Search(ByVal fcSession As jalvinex.FileCabinetSession, ByVal query As jalvinex.Query, ByVal useExtendedSearch As Boolean) As jalvinex.ResultListSession
        Dim inValue As jalvinex.SearchRequest = New jalvinex.SearchRequest()
        inValue.fcSession = fcSession
        inValue.query = query
        inValue.useExtendedSearch = useExtendedSearch
        ' Casting to the interface routes the call to whichever member implements
        ' IResultListService.Search, so the request reaches the message-level method and not this
        ' overload.
        Dim retVal As jalvinex.SearchResponse = CType(Me, jalvinex.IResultListService).Search(inValue)
        ' Only a received response is unwrapped here, because a fault raised by the channel call
        ' leaves this method before this point.
        Return retVal.SearchResult
    End Function
    
    ''' <summary>
    ''' Message-level form of DialogSearch, hidden from completion lists like the one for Search.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function DialogSearch(ByVal request As jalvinex.DialogSearchRequest) As jalvinex.DialogSearchResponse Implements jalvinex.IResultListService.DialogSearch
        Return MyBase.Channel.DialogSearch(request)
    End Function
    
    ''' <summary>
    ''' Works like Search except that the criteria travel as a DialogQuery in place of a Query; the
    ''' result is again a ResultListSession to page through and close.
    ''' </summary>
    Public Function DialogSearch(ByVal fcSession As jalvinex.FileCabinetSession, ByVal dialogQuery As jalvinex.DialogQuery, ByVal useExtendedSearch As Boolean) As jalvinex.ResultListSession
        Dim inValue As jalvinex.DialogSearchRequest = New jalvinex.DialogSearchRequest()
        inValue.fcSession = fcSession
        inValue.dialogQuery = dialogQuery
        inValue.useExtendedSearch = useExtendedSearch
        ' Interface dispatch reaches the message-level DialogSearch rather than this overload.
        Dim retVal As jalvinex.DialogSearchResponse = CType(Me, jalvinex.IResultListService).DialogSearch(inValue)
        Return retVal.DialogSearchResult
    End Function
    
    ''' <summary>
    ''' The prefixed name keeps this message form apart from the public CloseSearch Sub; the
    ''' Implements clause, not the name, ties it to the contract operation.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IResultListService_CloseSearch(ByVal request As jalvinex.CloseSearchRequest) As jalvinex.CloseSearchResponse Implements jalvinex.IResultListService.CloseSearch
        Return MyBase.Channel.CloseSearch(request)
    End Function
    
    ''' <summary>
    ''' Ends a result-list session. The reply carries nothing to return, but the method still waits
    ''' for it, so a fault from the service surfaces to the caller.
    ''' </summary>
    Public Sub CloseSearch(ByVal resultSession As jalvinex.ResultListSession)
        Dim inValue As jalvinex.CloseSearchRequest = New jalvinex.CloseSearchRequest()
        inValue.resultSession = resultSession
        Dim retVal As jalvinex.CloseSearchResponse = CType(Me, jalvinex.IResultListService).CloseSearch(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IResultListService_GetResultSchema(ByVal request As jalvinex.GetResultSchemaRequest) As jalvinex.GetResultSchemaResponse Implements jalvinex.IResultListService.GetResultSchema
        Return MyBase.Channel.GetResultSchema(request)
    End Function
    
    ''' <summary>
    ''' Fetches the ResultSchema tied to the given session; the session is the only data sent.
    ''' </summary>
    Public Function GetResultSchema(ByVal resultSession As jalvinex.ResultListSession) As jalvinex.ResultSchema
        Dim inValue As jalvinex.GetResultSchemaRequest = New jalvinex.GetResultSchemaRequest()
        inValue.resultSession = resultSession
        Dim retVal As jalvinex.GetResultSchemaResponse = CType(Me, jalvinex.IResultListService).GetResultSchema(inValue)
        Return retVal.GetResultSchemaResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function SetBlockSize(ByVal request As jalvinex.SetBlockSizeRequest) As jalvinex.SetBlockSizeResponse Implements jalvinex.IResultListService.SetBlockSize
        Return MyBase.Channel.SetBlockSize(request)
    End Function
    
    ''' <summary>
    ''' The block size is forwarded with no client-side check, so zero, negative or very large
    ''' values reach the service unchanged and any limit is enforced there.
    ''' </summary>
    Public Sub SetBlockSize(ByVal resultSession As jalvinex.ResultListSession, ByVal blockSize As Integer)
        Dim inValue As jalvinex.SetBlockSizeRequest = New jalvinex.SetBlockSizeRequest()
        inValue.resultSession = resultSession
        inValue.blockSize = blockSize
        Dim retVal As jalvinex.SetBlockSizeResponse = CType(Me, jalvinex.IResultListService).SetBlockSize(inValue)
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IResultListService_GetNextResultBlock(ByVal request As jalvinex.GetNextResultBlockRequest) As jalvinex.GetNextResultBlockResponse Implements jalvinex.IResultListService.GetNextResultBlock
        Return MyBase.Channel.GetNextResultBlock(request)
    End Function
    
    ''' <summary>
    ''' Only the session is sent, so the position of the next block has to be kept by the service
    ''' for each session, and callers sharing one session move that same position.
    ''' </summary>
    Public Function GetNextResultBlock(ByVal resultSession As jalvinex.ResultListSession) As jalvinex.QueryResult()
        Dim inValue As jalvinex.GetNextResultBlockRequest = New jalvinex.GetNextResultBlockRequest()
        inValue.resultSession = resultSession
        Dim retVal As jalvinex.GetNextResultBlockResponse = CType(Me, jalvinex.IResultListService).GetNextResultBlock(inValue)
        Return retVal.GetNextResultBlockResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IResultListService_GetPreviousResultBlock(ByVal request As jalvinex.GetPreviousResultBlockRequest) As jalvinex.GetPreviousResultBlockResponse Implements jalvinex.IResultListService.GetPreviousResultBlock
        Return MyBase.Channel.GetPreviousResultBlock(request)
    End Function
    
    ''' <summary>
    ''' Counterpart of GetNextResultBlock, stepping backward from the position the service holds for
    ''' the session.
    ''' </summary>
    Public Function GetPreviousResultBlock(ByVal resultSession As jalvinex.ResultListSession) As jalvinex.QueryResult()
        Dim inValue As jalvinex.GetPreviousResultBlockRequest = New jalvinex.GetPreviousResultBlockRequest()
        inValue.resultSession = resultSession
        Dim retVal As jalvinex.GetPreviousResultBlockResponse = CType(Me, jalvinex.IResultListService).GetPreviousResultBlock(inValue)
        Return retVal.GetPreviousResultBlockResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function GetResults(ByVal request As jalvinex.GetResultsRequest) As jalvinex.GetResultsResponse Implements jalvinex.IResultListService.GetResults
        Return MyBase.Channel.GetResults(request)
    End Function
    
    ''' <summary>
    ''' Fetches a range by explicit bounds instead of the session's block position. Both bounds go
    ''' out unchecked, so the service decides whether they are inclusive, whether they are zero- or
    ''' one-based, and what happens when from exceeds to.
    ''' </summary>
    Public Function GetResults(ByVal resultSession As jalvinex.ResultListSession, ByVal from As Integer, ByVal [to] As Integer) As jalvinex.QueryResult()
        Dim inValue As jalvinex.GetResultsRequest = New jalvinex.GetResultsRequest()
        inValue.resultSession = resultSession
        inValue.from = from
        ' The name is bracketed because To is a reserved word in Visual Basic; the field and its
        ' serialized element are still named to.
        inValue.[to] = [to]
        Dim retVal As jalvinex.GetResultsResponse = CType(Me, jalvinex.IResultListService).GetResults(inValue)
        Return retVal.GetResultsResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IResultListService_GetFirstBlock(ByVal request As jalvinex.GetFirstBlockRequest) As jalvinex.GetFirstBlockResponse Implements jalvinex.IResultListService.GetFirstBlock
        Return MyBase.Channel.GetFirstBlock(request)
    End Function
    
    ''' <summary>
    ''' Returns the first block of the session's results, again sending nothing but the session.
    ''' </summary>
    Public Function GetFirstBlock(ByVal resultSession As jalvinex.ResultListSession) As jalvinex.QueryResult()
        Dim inValue As jalvinex.GetFirstBlockRequest = New jalvinex.GetFirstBlockRequest()
        inValue.resultSession = resultSession
        Dim retVal As jalvinex.GetFirstBlockResponse = CType(Me, jalvinex.IResultListService).GetFirstBlock(inValue)
        Return retVal.GetFirstBlockResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IResultListService_GetLastBlock(ByVal request As jalvinex.GetLastBlockRequest) As jalvinex.GetLastBlockResponse Implements jalvinex.IResultListService.GetLastBlock
        Return MyBase.Channel.GetLastBlock(request)
    End Function
    
    ''' <summary>
    ''' Returns the last block; together with GetFirstBlock it lets a caller jump to either end of
    ''' the result set.
    ''' </summary>
    Public Function GetLastBlock(ByVal resultSession As jalvinex.ResultListSession) As jalvinex.QueryResult()
        Dim inValue As jalvinex.GetLastBlockRequest = New jalvinex.GetLastBlockRequest()
        inValue.resultSession = resultSession
        Dim retVal As jalvinex.GetLastBlockResponse = CType(Me, jalvinex.IResultListService).GetLastBlock(inValue)
        Return retVal.GetLastBlockResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Function IResultListService_GetResultsCount(ByVal request As jalvinex.GetResultsCountRequest) As jalvinex.GetResultsCountResponse Implements jalvinex.IResultListService.GetResultsCount
        Return MyBase.Channel.GetResultsCount(request)
    End Function
    
    ''' <summary>
    ''' Returns the total count as an Integer, with the session as the only input.
    ''' </summary>
    Public Function GetResultsCount(ByVal resultSession As jalvinex.ResultListSession) As Integer
        Dim inValue As jalvinex.GetResultsCountRequest = New jalvinex.GetResultsCountRequest()
        inValue.resultSession = resultSession
        Dim retVal As jalvinex.GetResultsCountResponse = CType(Me, jalvinex.IResultListService).GetResultsCount(inValue)
        Return retVal.GetResultsCountResult
    End Function
End Class

''' <summary>
''' Request for a Connect operation; IsWrapped places both body members inside one element named
''' after the operation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Connect", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class ConnectRequest
    
    ''' <summary>
    ''' IsNullable makes XmlSerializer write a Nothing value as an element marked nil instead of
    ''' leaving it out, so the element is always present in the message.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public clientSession As jalvinex.ClientServiceSession
    
    ''' <summary>
    ''' Order 1 places this member after clientSession; body members are written in Order sequence,
    ''' and that sequence must match what the service reads.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fileCabinet As jalvinex.FileCabinet
    
    ''' <summary>
    ''' The parameterless constructor lets the serializer create the object before it fills the
    ''' fields.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Sets both body members at once for callers building the request by hand.
    ''' </summary>
    Public Sub New(ByVal clientSession As jalvinex.ClientServiceSession, ByVal fileCabinet As jalvinex.FileCabinet)
        MyBase.New
        Me.clientSession = clientSession
        Me.fileCabinet = fileCabinet
    End Sub
End Class

''' <summary>
''' Reply to Connect; its FileCabinetSession is the same type that ResultListServiceClient.Search
''' and DialogSearch take as fcSession.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConnectResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class ConnectResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ConnectResult As jalvinex.FileCabinetSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal ConnectResult As jalvinex.FileCabinetSession)
        MyBase.New
        Me.ConnectResult = ConnectResult
    End Sub
End Class

''' <summary>
''' Disconnect request carrying only the session to end.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Disconnect", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DisconnectRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession)
        MyBase.New
        Me.fcSession = fcSession
    End Sub
End Class

''' <summary>
''' Reply to Disconnect with no body members, so the wrapper element arrives empty and only success
''' or a fault is conveyed.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DisconnectResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DisconnectResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Request for every field of the cabinet behind the given session.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllFields", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAllFieldsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession)
        MyBase.New
        Me.fcSession = fcSession
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllFieldsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAllFieldsResponse
    
    ''' <summary>
    ''' The array itself is nullable. Its items use the data-contract namespace given in
    ''' XmlArrayItem rather than the wrapper namespace, and they deserialize only when that
    ''' namespace matches the one the service writes.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.D"& _ 
        "ataContracts")>  _
    Public GetAllFieldsResult() As jalvinex.Field
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetAllFieldsResult() As jalvinex.Field)
        MyBase.New
        Me.GetAllFieldsResult = GetAllFieldsResult
    End Sub
End Class

''' <summary>
''' Asks for the dialogs of the cabinet behind the session.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetFCDialogs", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetFCDialogsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession)
        MyBase.New
        Me.fcSession = fcSession
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetFCDialogsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetFCDialogsResponse
    
    ''' <summary>
    ''' Uses the same array layout and item namespace as GetAllFieldsResult.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.D"& _ 
        "ataContracts")>  _
    Public GetFCDialogsResult() As jalvinex.Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetFCDialogsResult() As jalvinex.Dialog)
        MyBase.New
        Me.GetFCDialogsResult = GetFCDialogsResult
    End Sub
End Class

''' <summary>
''' Narrows the dialog request to one DialogType.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDialogsByType", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDialogsByTypeRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    ''' <summary>
    ''' A value type, so it takes no IsNullable and is always serialized; a request built with the
    ''' parameterless constructor sends the enum's default value.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public type As jalvinex.DialogType
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal type As jalvinex.DialogType)
        MyBase.New
        Me.fcSession = fcSession
        Me.type = type
    End Sub
End Class

''' <summary>
''' Reply carrying the filtered dialogs in the same nullable-array layout.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDialogsByTypeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDialogsByTypeResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.D"& _ 
        "ataContracts")>  _
    Public GetDialogsByTypeResult() As jalvinex.Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDialogsByTypeResult() As jalvinex.Dialog)
        MyBase.New
        Me.GetDialogsByTypeResult = GetDialogsByTypeResult
    End Sub
End Class

''' <summary>
''' Requests the full definition of one dialog in the session's cabinet.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetFCDialogDefinition", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetFCDialogDefinitionRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public dialog As jalvinex.Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal dialog As jalvinex.Dialog)
        MyBase.New
        Me.fcSession = fcSession
        Me.dialog = dialog
    End Sub
End Class

''' <summary>
''' Reply holding a single DialogDefinition, the same type GetSelectListRequest takes as input.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetFCDialogDefinitionResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetFCDialogDefinitionResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetFCDialogDefinitionResult As jalvinex.DialogDefinition
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetFCDialogDefinitionResult As jalvinex.DialogDefinition)
        MyBase.New
        Me.GetFCDialogDefinitionResult = GetFCDialogDefinitionResult
    End Sub
End Class

''' <summary>
''' Given a dialog, asks for its associated info dialog.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetInfoDialogForDialog", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetInfoDialogForDialogRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public dialog As jalvinex.Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal dialog As jalvinex.Dialog)
        MyBase.New
        Me.fcSession = fcSession
        Me.dialog = dialog
    End Sub
End Class

''' <summary>
''' Reply with one Dialog, written as a nil element when the service sends none.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetInfoDialogForDialogResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetInfoDialogForDialogResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetInfoDialogForDialogResult As jalvinex.Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetInfoDialogForDialogResult As jalvinex.Dialog)
        MyBase.New
        Me.GetInfoDialogForDialogResult = GetInfoDialogForDialogResult
    End Sub
End Class

''' <summary>
''' Given a dialog, asks for its associated result dialog.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResultDialogForDialog", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultDialogForDialogRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public dialog As jalvinex.Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal dialog As jalvinex.Dialog)
        MyBase.New
        Me.fcSession = fcSession
        Me.dialog = dialog
    End Sub
End Class

''' <summary>
''' Reply with one Dialog, laid out the same way as the info-dialog reply.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResultDialogForDialogResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultDialogForDialogResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetResultDialogForDialogResult As jalvinex.Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetResultDialogForDialogResult As jalvinex.Dialog)
        MyBase.New
        Me.GetResultDialogForDialogResult = GetResultDialogForDialogResult
    End Sub
End Class

''' <summary>
''' Select-list request. Its four members are written in Order 0 to 3, so the dialog definition and
''' field follow the session in the message.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSelectList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSelectListRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public dialogDefinition As jalvinex.DialogDefinition
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public field As jalvinex.DialogField
    
    ''' <summary>
    ''' A Boolean with no IsNullable, so it is always sent and is false when left unset.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=3)>  _
    Public selective As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal dialogDefinition As jalvinex.DialogDefinition, ByVal field As jalvinex.DialogField, ByVal selective As Boolean)
        MyBase.New
        Me.fcSession = fcSession
        Me.dialogDefinition = dialogDefinition
        Me.field = field
        Me.selective = selective
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSelectListResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSelectListResponse
    
    ''' <summary>
    ''' Plain strings, so the items use the serialization arrays namespace instead of the
    ''' data-contract one used by the object arrays.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
    Public GetSelectListResult() As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetSelectListResult() As String)
        MyBase.New
        Me.GetSelectListResult = GetSelectListResult
    End Sub
End Class

''' <summary>
''' Deletes one document, identified by an integer ID, in the session's cabinet.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DeleteDocument", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DeleteDocumentRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    ''' <summary>
    ''' docID is 0 when left unset, and no check is made on it before sending.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public docID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal docID As Integer)
        MyBase.New
        Me.fcSession = fcSession
        Me.docID = docID
    End Sub
End Class

''' <summary>
''' Empty reply; only success or a fault comes back from the delete.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DeleteDocumentResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DeleteDocumentResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Asks for the stamps available in the session's cabinet.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAvailableFileCabinetStamps", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAvailableFileCabinetStampsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As jalvinex.FileCabinetSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession)
        MyBase.New
        Me.fcSession = fcSession
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAvailableFileCabinetStampsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAvailableFileCabinetStampsResponse
    
    ''' <summary>
    ''' Nullable Stamp array whose items use the same data-contract namespace as the field and
    ''' dialog arrays.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.D"& _ 
        "ataContracts")>  _
    Public GetAvailableFileCabinetStampsResult() As jalvinex.Stamp
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetAvailableFileCabinetStampsResult() As jalvinex.Stamp)
        MyBase.New
        Me.GetAvailableFileCabinetStampsResult = GetAvailableFileCabinetStampsResult
    End Sub
End Class
