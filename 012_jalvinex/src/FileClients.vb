' Client-side proxy for a remote file service that reads and writes files in blocks over a service
' channel. Each operation has a request class and a response class whose fields are serialized, in
' their Order values, as child elements of a wrapper element named after the operation.
' FilesServiceClient offers each operation twice: an interface member that passes the wrapper
' object straight to the channel, and a plain overload that builds the request from arguments,
' calls through the interface and unpacks the reply. A session object obtained from OpenFileRead
' or OpenFileWrite is what NextFileBlock, WriteBlock and CloseFile are given to identify the file.
Option Strict On
Option Explicit On

Imports System.ServiceModel
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Diagnostics


''' <summary>
''' Request body for opening a file for writing; the same session type comes back in
''' OpenFileWriteResponse, so the reply replaces what was sent.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="OpenFileWrite", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class OpenFileWriteRequest
    
    ''' <summary>
    ''' IsNullable makes a Nothing session travel as an explicit nil element rather than being left
    ''' out of the body.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public fileSession As FileUploadSession
    
    ''' <summary>
    ''' The parameterless constructor lets the serializer create the object before filling its
    ''' fields from an incoming message.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fileSession As FileUploadSession)
        MyBase.New
        Me.fileSession = fileSession
    End Sub
End Class

''' <summary>
''' Carries the upload session the service returns after opening the file.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="OpenFileWriteResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class OpenFileWriteResponse
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True), _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public fileSession As FileUploadSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fileSession As FileUploadSession)
        MyBase.New
        Me.fileSession = fileSession
    End Sub
End Class

''' <summary>
''' CloseFile takes the FileSession type, not FileUploadSession or FileDownloadSession as the other
''' requests do.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="CloseFile", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class CloseFileRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True), _
     System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public fileSession As FileSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fileSession As FileSession)
        MyBase.New
        Me.fileSession = fileSession
    End Sub
End Class

''' <summary>
''' Has no body members, so the reply is only an empty wrapper element; receiving it just means the
''' call completed without a fault.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="CloseFileResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class CloseFileResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="NextFileBlock", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class NextFileBlockRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public fileSession As FileDownloadSession
    
    ''' <summary>
    ''' Order 1 puts count after the session element; the receiving side expects this order, so
    ''' renumbering changes the wire format.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public count As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fileSession As FileDownloadSession, ByVal count As Integer)
        MyBase.New
        Me.fileSession = fileSession
        Me.count = count
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="NextFileBlockResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class NextFileBlockResponse
    
    ''' <summary>
    ''' The block is sent as base64 text inside one element; a Nothing result arrives as a nil
    ''' element and reaches the caller as Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
    Public NextFileBlockResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal NextFileBlockResult() As Byte)
        MyBase.New
        Me.NextFileBlockResult = NextFileBlockResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="WriteBlock", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class WriteBlockRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public fileSession As FileUploadSession
    
    ''' <summary>
    ''' The whole array is base64-encoded whatever count says, so a large reused buffer sends every
    ''' one of its bytes over the wire.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
    Public bytes() As Byte
    
    ''' <summary>
    ''' Sent as a separate number after the bytes; nothing in this proxy compares it with
    ''' bytes.Length.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public count As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal fileSession As FileUploadSession, ByVal bytes() As Byte, ByVal count As Integer)
        MyBase.New
        Me.fileSession = fileSession
        Me.bytes = bytes
        Me.count = count
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="WriteBlockResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class WriteBlockResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' ClientBase opens a channel on first use of Channel; the client holds that connection until it is
''' closed or aborted, and after a fault the instance can no longer be used.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class FilesServiceClient
    Inherits System.ServiceModel.ClientBase(Of jalvinex.IFilesService)
    Implements jalvinex.IFilesService
    
    ''' <summary>
    ''' Uses the single endpoint defined for this contract in the application configuration.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Takes binding and behaviours from the named configuration entry, but sends to remoteAddress
    ''' instead of the configured address.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration file: binding and address come entirely from the arguments.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Explicit interface implementation, hidden from normal IntelliSense, that hands the message
    ''' object unchanged to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function IFilesService_OpenFileRead(ByVal request As jalvinex.OpenFileReadRequest) As jalvinex.OpenFileReadResponse Implements jalvinex.IFilesService.OpenFileRead
        Return MyBase.Channel.OpenFileRead(request)
    End Function
    
    ''' <summary>
    ''' ByRef means the caller's variable is set to the session read from the response, so values
    ''' the service filled in are visible after the call.
    ''' </summary>
    Public Sub OpenFileRead(ByRef fileSession As FileDownloadSession)
        Dim inValue As jalvinex.OpenFileReadRequest = New jalvinex.OpenFileReadRequest()
        inValue.fileSession = fileSession
        ' Casting Me to the interface sends the call through IFilesService_OpenFileRead, which is
        ' where it reaches the channel.
        Dim retVal As jalvinex.OpenFileReadResponse = CType(Me,jalvinex.IFilesService).OpenFileRead(inValue)
        fileSession = retVal.fileSession
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function IFilesService_OpenFileWrite(ByVal request As jalvinex.OpenFileWriteRequest) As jalvinex.OpenFileWriteResponse Implements jalvinex.IFilesService.OpenFileWrite
        Return MyBase.Channel.OpenFileWrite(request)
    End Function
    
    ''' <summary>
    ''' As with OpenFileRead, the caller's session variable is replaced by the one the service sends
    ''' back, ready to pass to WriteBlock.
    ''' </summary>
    Public Sub OpenFileWrite(ByRef fileSession As FileUploadSession)
        Dim inValue As jalvinex.OpenFileWriteRequest = New jalvinex.OpenFileWriteRequest()
        inValue.fileSession = fileSession
        Dim retVal As jalvinex.OpenFileWriteResponse = CType(Me,jalvinex.IFilesService).OpenFileWrite(inValue)
        fileSession = retVal.fileSession
    End Sub
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function IFilesService_CloseFile(ByVal request As jalvinex.CloseFileRequest) As jalvinex.CloseFileResponse Implements jalvinex.IFilesService.CloseFile
        Return MyBase.Channel.CloseFile(request)
    End Function
    
    ''' <summary>
    ''' The reply has no content, so this returns nothing; a service-side failure surfaces as an
    ''' exception from the channel call.
    ''' </summary>
    Public Sub CloseFile(ByVal fileSession As FileSession)
        Dim inValue As jalvinex.CloseFileRequest = New jalvinex.CloseFileRequest()
        inValue.fileSession = fileSession
        Dim retVal As jalvinex.CloseFileResponse = CType(Me,jalvinex.IFilesService).CloseFile(inValue)
    End Sub
    
    ''' <summary>
    ''' Shares the name NextFileBlock with the overload below; the two are told apart by their
    ''' parameter types.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function NextFileBlock(ByVal request As jalvinex.NextFileBlockRequest) As jalvinex.NextFileBlockResponse Implements jalvinex.IFilesService.NextFileBlock
        Return MyBase.Channel.NextFileBlock(request)
    End Function
    
    ''' <summary>
    ''' Returns whatever array the service sends, which may be Nothing; its length is not checked
    ''' against count, so callers should use Length, not count.
    ''' </summary>
    Public Function NextFileBlock(ByVal fileSession As FileDownloadSession, ByVal count As Integer) As Byte()
        Dim inValue As jalvinex.NextFileBlockRequest = New jalvinex.NextFileBlockRequest()
        inValue.fileSession = fileSession
        inValue.count = count
        Dim retVal As jalvinex.NextFileBlockResponse = CType(Me,jalvinex.IFilesService).NextFileBlock(inValue)
        Return retVal.NextFileBlockResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function WriteBlock(ByVal request As jalvinex.WriteBlockRequest) As jalvinex.WriteBlockResponse Implements jalvinex.IFilesService.WriteBlock
        Return MyBase.Channel.WriteBlock(request)
    End Function
    
    ''' <summary>
    ''' Returns nothing on success; the session, buffer and count go to the service as one message,
    ''' in that order.
    ''' </summary>
    Public Sub WriteBlock(ByVal fileSession As FileUploadSession, ByVal bytes() As Byte, ByVal count As Integer)
        Dim inValue As jalvinex.WriteBlockRequest = New jalvinex.WriteBlockRequest()
        inValue.fileSession = fileSession
        inValue.bytes = bytes
        inValue.count = count
        Dim retVal As jalvinex.WriteBlockResponse = CType(Me,jalvinex.IFilesService).WriteBlock(inValue)
    End Sub
End Class
