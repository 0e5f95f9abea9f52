' Gives the program a client for a remote document service, plus the message shapes for its search
' and result-paging operations. DWServiceClient wraps a ClientBase channel for IDWService, and
' each operation has two forms. The request form passes a request object straight to the channel.
' The parameter form fills a request, sends it through the interface member and unwraps the single
' result field. The message classes describe wrapped bodies whose field order is fixed by Order.
' Search and DialogSearch take a FileCabinetSession and return a ResultListSession, and every
' other search-side request shown takes that ResultListSession to page, count, describe or close
' the results.
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Xml.Serialization


''' <summary>
''' ClientBase supplies MyBase.Channel, the proxy for IDWService, and every request-form member
''' forwards to it unchanged. DebuggerStepThrough makes the debugger step over these members rather
''' than into them, so a breakpoint inside them is the way to stop here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
<System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class DWServiceClient
    Inherits System.ServiceModel.ClientBase(Of jalvinex.IDWService)
    Implements jalvinex.IDWService
    
    ''' <summary>
    ''' Takes the endpoint for the IDWService contract from the application configuration.
    ''' ClientBase fails if the configuration does not resolve to exactly one such endpoint.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Selects one named endpoint element from configuration, for when several are configured for
    ''' the same contract.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Keeps the configured binding and behaviors of the named endpoint but sends to the given
    ''' address string instead of the configured one.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Same as the string overload, but takes an EndpointAddress, which can also carry identity and
    ''' headers along with the URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration at all: the caller supplies both the binding and the address in code.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' EditorBrowsable Advanced hides this request-object form from default IntelliSense, so
    ''' callers see the parameter form below first; both forms stay callable.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function Login(ByVal request As jalvinex.LoginRequest) As jalvinex.LoginResponse Implements jalvinex.IDWService.Login
        Return MyBase.Channel.Login(request)
    End Function
    
    ''' <summary>
    ''' Parameter form of Login, whose returned ClientServiceSession is the value that every other
    ''' operation of this class takes as clientSession. For example, Login("u", "p", "org") fills
    ''' the three LoginRequest fields, sends the request and returns only LoginResponse.LoginResult.
    ''' </summary>
    Public Function Login(ByVal userName As String, ByVal password As String, ByVal organization As String) As jalvinex.ClientServiceSession
        Dim inValue As jalvinex.LoginRequest = New jalvinex.LoginRequest()
        inValue.userName = userName
        inValue.password = password
        inValue.organization = organization
        ' Casting Me to IDWService sends the call through the interface member that the Implements
        ' clause binds, not through same-named overload resolution. Every parameter form below
        ' uses the same pattern.
        Dim retVal As jalvinex.LoginResponse = CType(Me,jalvinex.IDWService).Login(inValue)
        Return retVal.LoginResult
    End Function
    
    ''' <summary>
    ''' The Implements clause, not the method name, binds this member to IDWService.Logoff. The name
    ''' can therefore differ from Logoff, and it has to, because the parameter form of Logoff sits
    ''' below.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDWService_Logoff(ByVal request As jalvinex.LogoffRequest) As jalvinex.LogoffResponse Implements jalvinex.IDWService.Logoff
        Return MyBase.Channel.Logoff(request)
    End Function
    
    ''' <summary>
    ''' Parameter form of Logoff: it sends the session to be ended and returns nothing to the
    ''' caller. A fault raised by the channel still propagates, because the call is synchronous.
    ''' </summary>
    Public Sub Logoff(ByVal clientSession As jalvinex.ClientServiceSession)
        Dim inValue As jalvinex.LogoffRequest = New jalvinex.LogoffRequest()
        inValue.clientSession = clientSession
        ' The cast reaches IDWService_Logoff above. The LogoffResponse is received but not passed
        ' on.
        Dim retVal As jalvinex.LogoffResponse = CType(Me,jalvinex.IDWService).Logoff(inValue)
    End Sub
    
    ''' <summary>
    ''' Request form of the license check, forwarded as is to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function HasValidLicense(ByVal request As jalvinex.HasValidLicenseRequest) As jalvinex.HasValidLicenseResponse Implements jalvinex.IDWService.HasValidLicense
        Return MyBase.Channel.HasValidLicense(request)
    End Function
    
    ''' <summary>
    ''' Returns only the Boolean HasValidLicenseResult, so the caller sees nothing beyond that flag.
    ''' productType is sent as the ProductTypes enum value passed in.
    ''' </summary>
    Public Function HasValidLicense(ByVal clientSession As jalvinex.ClientServiceSession, ByVal productType As jalvinex.ProductTypes) As Boolean
        Dim inValue As jalvinex.HasValidLicenseRequest = New jalvinex.HasValidLicenseRequest()
        inValue.clientSession = clientSession
        inValue.productType = productType
        Dim retVal As jalvinex.HasValidLicenseResponse = CType(Me,jalvinex.IDWService).HasValidLicense(inValue)
        Return retVal.HasValidLicenseResult
    End Function
    
    ''' <summary>
    ''' Named IDWService_ so the parameter form can be called GetAvailableFileCabinets; the
    ''' Implements clause keeps the binding to the interface.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function IDWService_GetAvailableFileCabinets(ByVal request As jalvinex.GetAvailableFileCabinetsRequest) As jalvinex.GetAvailableFileCabinetsResponse Implements jalvinex.IDWService.GetAvailableFileCabinets
        Return MyBase.Channel.GetAvailableFileCabinets(request)
    End Function
    
    ''' <summary>
    ''' Takes only the session and returns the FileCabinet array exactly as it was deserialized from
    ''' GetAvailableFileCabinetsResult.
    ''' </summary>
    Public Function GetAvailableFileCabinets(ByVal clientSession As jalvinex.ClientServiceSession) As jalvinex.FileCabinet()
        Dim inValue As jalvinex.GetAvailableFileCabinetsRequest = New jalvinex.GetAvailableFileCabinetsRequest()
        inValue.clientSession = clientSession
        Dim retVal As jalvinex.GetAvailableFileCabinetsResponse = CType(Me,jalvinex.IDWService).GetAvailableFileCabinets(inValue)
        Return retVal.GetAvailableFileCabinetsResult
    End Function
    
    ''' <summary>
    ''' Request form for listing stamps, forwarded to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetAvailableStamps(ByVal request As jalvinex.GetAvailableStampsRequest) As jalvinex.GetAvailableStampsResponse Implements jalvinex.IDWService.GetAvailableStamps
        Return MyBase.Channel.GetAvailableStamps(request)
    End Function
    
    ''' <summary>
    ''' Sends the session together with a StampScope, and returns the Stamp array taken from the
    ''' response. A Stamp from this list is the type that GetStampDialog and GetStampPicture accept.
    ''' </summary>
    Public Function GetAvailableStamps(ByVal clientSession As jalvinex.ClientServiceSession, ByVal scope As jalvinex.StampScope) As jalvinex.Stamp()
        Dim inValue As jalvinex.GetAvailableStampsRequest = New jalvinex.GetAvailableStampsRequest()
        inValue.clientSession = clientSession
        inValue.scope = scope
        Dim retVal As jalvinex.GetAvailableStampsResponse = CType(Me,jalvinex.IDWService).GetAvailableStamps(inValue)
        Return retVal.GetAvailableStampsResult
    End Function
    
    ''' <summary>
    ''' Request form for fetching the dialog definition that belongs to a stamp.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetStampDialog(ByVal request As jalvinex.GetStampDialogRequest) As jalvinex.GetStampDialogResponse Implements jalvinex.IDWService.GetStampDialog
        Return MyBase.Channel.GetStampDialog(request)
    End Function
    
    ''' <summary>
    ''' Returns a DialogDefinition, the same type that GetDialogDefinition returns for an ordinary
    ''' Dialog. Callers can therefore handle both kinds of result the same way.
    ''' </summary>
    Public Function GetStampDialog(ByVal clientSession As jalvinex.ClientServiceSession, ByVal stamp As jalvinex.Stamp) As jalvinex.DialogDefinition
        Dim inValue As jalvinex.GetStampDialogRequest = New jalvinex.GetStampDialogRequest()
        inValue.clientSession = clientSession
        inValue.stamp = stamp
        Dim retVal As jalvinex.GetStampDialogResponse = CType(Me,jalvinex.IDWService).GetStampDialog(inValue)
        Return retVal.GetStampDialogResult
    End Function
    
    ''' <summary>
    ''' Request form for rendering a stamp picture, forwarded to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetStampPicture(ByVal request As jalvinex.GetStampPictureRequest) As jalvinex.GetStampPictureResponse Implements jalvinex.IDWService.GetStampPicture
        Return MyBase.Channel.GetStampPicture(request)
    End Function
    
    ''' <summary>
    ''' All six arguments are copied into the request, so color is sent even when hasColor is False.
    ''' dpiX and dpiY are passed through without any range check. The picture comes back as a String
    ''' taken from GetStampPictureResult.
    ''' </summary>
    Public Function GetStampPicture(ByVal clientSession As jalvinex.ClientServiceSession, ByVal stamp As jalvinex.Stamp, ByVal hasColor As Boolean, ByVal color As jalvinex.Color, ByVal dpiX As Integer, ByVal dpiY As Integer) As String
        Dim inValue As jalvinex.GetStampPictureRequest = New jalvinex.GetStampPictureRequest()
        inValue.clientSession = clientSession
        inValue.stamp = stamp
        inValue.hasColor = hasColor
        inValue.color = color
        inValue.dpiX = dpiX
        inValue.dpiY = dpiY
        Dim retVal As jalvinex.GetStampPictureResponse = CType(Me,jalvinex.IDWService).GetStampPicture(inValue)
        Return retVal.GetStampPictureResult
    End Function
    
    ''' <summary>
    ''' Request form for listing dialogs, forwarded to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetDialogs(ByVal request As jalvinex.GetDialogsRequest) As jalvinex.GetDialogsResponse Implements jalvinex.IDWService.GetDialogs
        Return MyBase.Channel.GetDialogs(request)
    End Function
    
    ''' <summary>
    ''' Filters the dialogs by the DialogType passed as type and returns the Dialog array. Each
    ''' Dialog in it can be passed to GetDialogDefinition below.
    ''' </summary>
    Public Function GetDialogs(ByVal clientSession As jalvinex.ClientServiceSession, ByVal type As jalvinex.DialogType) As jalvinex.Dialog()
        Dim inValue As jalvinex.GetDialogsRequest = New jalvinex.GetDialogsRequest()
        inValue.clientSession = clientSession
        inValue.type = type
        Dim retVal As jalvinex.GetDialogsResponse = CType(Me,jalvinex.IDWService).GetDialogs(inValue)
        Return retVal.GetDialogsResult
    End Function
    
    ''' <summary>
    ''' Request form for fetching the full definition of one dialog.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetDialogDefinition(ByVal request As jalvinex.GetDialogDefinitionRequest) As jalvinex.GetDialogDefinitionResponse Implements jalvinex.IDWService.GetDialogDefinition
        Return MyBase.Channel.GetDialogDefinition(request)
    End Function
    
    ''' <summary>
    ''' Sends the session and one Dialog, and unwraps GetDialogDefinitionResult into a
    ''' DialogDefinition.
    ''' </summary>
    Public Function GetDialogDefinition(ByVal clientSession As jalvinex.ClientServiceSession, ByVal dialog As jalvinex.Dialog) As jalvinex.DialogDefinition
        Dim inValue As jalvinex.GetDialogDefinitionRequest = New jalvinex.GetDialogDefinitionRequest()
        inValue.clientSession = clientSession
        inValue.dialog = dialog
        Dim retVal As jalvinex.GetDialogDefinitionResponse = CType(Me,jalvinex.IDWService).GetDialogDefinition(inValue)
        Return retVal.GetDialogDefinitionResult
    End Function
    
End Class

''' <summary>
''' Body of the Search operation. IsWrapped puts the three fields inside one element named Search,
''' and their Order values fix the sequence in which they are written.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Search", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class SearchRequest
    
    ''' <summary>
    ''' IsNullable makes XmlSerializer write a Nothing session as an element marked nil instead of
    ''' leaving it out, so the element is always present in the body.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public fcSession As FileCabinetSession
    
    ''' <summary>
    ''' The query to run, written second. It is also kept as a nil element when Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public query As Query
    
    ''' <summary>
    ''' A Boolean value type, so it is always written; it is False when the parameterless
    ''' constructor was used and the field was never set.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
    Public useExtendedSearch As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Parameters share the field names, so Me. is what tells the fields apart from the arguments
    ''' they are assigned.
    ''' </summary>
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal query As jalvinex.Query, ByVal useExtendedSearch As Boolean)
        MyBase.New
        Me.fcSession = fcSession
        Me.query = query
        Me.useExtendedSearch = useExtendedSearch
    End Sub
    
End Class

''' <summary>
''' Reply to Search. Its single field holds the ResultListSession that the paging requests below
''' take.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SearchResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class SearchResponse
    
    ''' <summary>
    ''' Nullable element, so an absent session arrives as Nothing and not as an empty object.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public SearchResult As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Fills the single result field at construction time.
    ''' </summary>
    Public Sub New(ByVal SearchResult As ResultListSession)
        MyBase.New
        Me.SearchResult = SearchResult
    End Sub
    
End Class

''' <summary>
''' Same shape as SearchRequest, with a DialogQuery in the place of the Query, under the wrapper
''' DialogSearch.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DialogSearch", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DialogSearchRequest
    
    ''' <summary>
    ''' First body member, written as nil when Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public fcSession As FileCabinetSession
    
    ''' <summary>
    ''' The dialog-based query, written second.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public dialogQuery As DialogQuery
    
    ''' <summary>
    ''' Always serialized; defaults to False.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
    Public useExtendedSearch As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Copies the three arguments into the same-named fields.
    ''' </summary>
    Public Sub New(ByVal fcSession As jalvinex.FileCabinetSession, ByVal dialogQuery As jalvinex.DialogQuery, ByVal useExtendedSearch As Boolean)
        MyBase.New
        Me.fcSession = fcSession
        Me.dialogQuery = dialogQuery
        Me.useExtendedSearch = useExtendedSearch
    End Sub
    
End Class

''' <summary>
''' Reply to DialogSearch. It carries a ResultListSession just like SearchResponse, so the same
''' paging requests work on either kind of search.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DialogSearchResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class DialogSearchResponse
    
    ''' <summary>
    ''' Nullable element holding the result session.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public DialogSearchResult As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal DialogSearchResult As ResultListSession)
        MyBase.New
        Me.DialogSearchResult = DialogSearchResult
    End Sub
    
End Class

''' <summary>
''' Names the result session to close. After the close, the shown code itself does not stop that
''' session from being sent in other requests.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CloseSearch", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class CloseSearchRequest
    
    ''' <summary>
    ''' The session to close, written as nil when Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public resultSession As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession)
        MyBase.New
        Me.resultSession = resultSession
    End Sub
    
End Class

''' <summary>
''' Has no body members, so the reply is an empty CloseSearchResponse wrapper that only confirms the
''' call finished.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CloseSearchResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class CloseSearchResponse
    
    Public Sub New()
        MyBase.New
    End Sub
    
End Class

''' <summary>
''' Asks for the schema that describes the rows of one result session.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResultSchema", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultSchemaRequest
    
    ''' <summary>
    ''' The session whose schema is requested.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public resultSession As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession)
        MyBase.New
        Me.resultSession = resultSession
    End Sub
    
End Class

''' <summary>
''' Carries the ResultSchema for the session, or Nothing when the element arrives nil.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResultSchemaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultSchemaResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetResultSchemaResult As ResultSchema
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetResultSchemaResult As ResultSchema)
        MyBase.New
        Me.GetResultSchemaResult = GetResultSchemaResult
    End Sub
    
End Class

''' <summary>
''' Sets the block size of a result session; the next, previous, first and last block requests each
''' name only the session.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SetBlockSize", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class SetBlockSizeRequest
    
    ''' <summary>
    ''' The session whose block size is being set, written first.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public resultSession As ResultListSession
    
    ''' <summary>
    ''' An Integer value type, so it is always sent. It is 0 unless it is set, and no range is
    ''' checked here.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public blockSize As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Copies the session and the block size into the fields.
    ''' </summary>
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession, ByVal blockSize As Integer)
        MyBase.New
        Me.resultSession = resultSession
        Me.blockSize = blockSize
    End Sub
    
End Class

''' <summary>
''' An empty reply; it signals only that the call completed.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SetBlockSizeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class SetBlockSizeResponse
    
    Public Sub New()
        MyBase.New
    End Sub
    
End Class

''' <summary>
''' Asks for the next block of one result session. Only the session is sent, so the position of the
''' block is not carried in this request.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetNextResultBlock", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetNextResultBlockRequest
    
    ''' <summary>
    ''' The session to advance through.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public resultSession As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession)
        MyBase.New
        Me.resultSession = resultSession
    End Sub
    
End Class

''' <summary>
''' Reply carrying one block of QueryResult rows.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetNextResultBlockResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetNextResultBlockResponse
    
    ''' <summary>
    ''' XmlArray IsNullable writes a Nothing array as a nil wrapper element, and XmlArrayItem puts
    ''' each row in its own namespace, not the body namespace. The two literal pieces are joined
    ''' with &amp; into a single namespace string.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC"& _ 
        "ontracts"),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public GetNextResultBlockResult() As QueryResult
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the received array as it is, without copying it.
    ''' </summary>
    Public Sub New(ByVal GetNextResultBlockResult() As QueryResult)
        MyBase.New
        Me.GetNextResultBlockResult = GetNextResultBlockResult
    End Sub
    
End Class

''' <summary>
''' Mirror of GetNextResultBlockRequest for moving backwards through the results.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetPreviousResultBlock", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetPreviousResultBlockRequest
    
    ''' <summary>
    ''' The session to move back through.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public resultSession As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession)
        MyBase.New
        Me.resultSession = resultSession
    End Sub
    
End Class

''' <summary>
''' Same array layout as the next-block reply, filled with the previous block.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetPreviousResultBlockResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetPreviousResultBlockResponse
    
    ''' <summary>
    ''' The rows use the same item namespace and null handling as GetNextResultBlockResult.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC"& _ 
        "ontracts"),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public GetPreviousResultBlockResult() As QueryResult
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Assigns the array reference directly.
    ''' </summary>
    Public Sub New(ByVal GetPreviousResultBlockResult() As QueryResult)
        MyBase.New
        Me.GetPreviousResultBlockResult = GetPreviousResultBlockResult
    End Sub
    
End Class

''' <summary>
''' Asks for an explicit range of rows between from and to. Unlike the block requests, it names the
''' range itself instead of using the block size.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResults", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultsRequest
    
    ''' <summary>
    ''' The session to read from, written first.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public resultSession As ResultListSession
    
    ''' <summary>
    ''' The start of the range, always serialized and 0 by default.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public from As Integer
    
    ''' <summary>
    ''' Brackets escape To, a VB keyword, so the field and its element keep the name to.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
    Public [to] As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Both bounds are stored as given; nothing here checks that from is not greater than to.
    ''' </summary>
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession, ByVal from As Integer, ByVal [to] As Integer)
        MyBase.New
        Me.resultSession = resultSession
        Me.from = from
        Me.[to] = [to]
    End Sub
    
End Class

''' <summary>
''' Reply holding the requested range as QueryResult rows.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResultsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultsResponse
    
    ''' <summary>
    ''' Same nil handling and item namespace as the block replies.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC"& _ 
        "ontracts"),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public GetResultsResult() As QueryResult
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the array reference.
    ''' </summary>
    Public Sub New(ByVal GetResultsResult() As QueryResult)
        MyBase.New
        Me.GetResultsResult = GetResultsResult
    End Sub
    
End Class

''' <summary>
''' Asks for the first block of a session, which is sized by the block size.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetFirstBlock", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetFirstBlockRequest
    
    ''' <summary>
    ''' The session whose first block is wanted.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public resultSession As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession)
        MyBase.New
        Me.resultSession = resultSession
    End Sub
    
End Class

''' <summary>
''' Reply with the first block. Only the order of its attributes differs from the other block
''' replies, and that order has no effect.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetFirstBlockResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetFirstBlockResponse
    
    ''' <summary>
    ''' A null array is written as a nil wrapper, and its items go in the same namespace as the
    ''' other replies.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC"& _ 
        "ontracts")>  _
    Public GetFirstBlockResult() As QueryResult
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the array reference.
    ''' </summary>
    Public Sub New(ByVal GetFirstBlockResult() As QueryResult)
        MyBase.New
        Me.GetFirstBlockResult = GetFirstBlockResult
    End Sub
    
End Class

''' <summary>
''' Asks for the last block of a session.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetLastBlock", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetLastBlockRequest
    
    ''' <summary>
    ''' The session whose last block is wanted.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public resultSession As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession)
        MyBase.New
        Me.resultSession = resultSession
    End Sub
    
End Class

''' <summary>
''' Reply with the last block of rows.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetLastBlockResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetLastBlockResponse
    
    ''' <summary>
    ''' The same array serialization rules as the other block replies.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC"& _ 
        "ontracts"),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public GetLastBlockResult() As QueryResult
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the array reference.
    ''' </summary>
    Public Sub New(ByVal GetLastBlockResult() As QueryResult)
        MyBase.New
        Me.GetLastBlockResult = GetLastBlockResult
    End Sub
    
End Class

''' <summary>
''' Asks how many rows a result session holds, which lets a caller plan range or block reads.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResultsCount", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultsCountRequest
    
    ''' <summary>
    ''' The session to count.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public resultSession As ResultListSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal resultSession As jalvinex.ResultListSession)
        MyBase.New
        Me.resultSession = resultSession
    End Sub
    
End Class

''' <summary>
''' Reply carrying the row count.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetResultsCountResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetResultsCountResponse
    
    ''' <summary>
    ''' An Integer with no nil handling, so it is always written and reads 0 when the element
    ''' carries 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public GetResultsCountResult As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the count.
    ''' </summary>
    Public Sub New(ByVal GetResultsCountResult As Integer)
        MyBase.New
        Me.GetResultsCountResult = GetResultsCountResult
    End Sub
    
End Class
