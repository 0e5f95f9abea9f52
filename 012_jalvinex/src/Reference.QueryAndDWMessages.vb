' Defines the wire shapes for a SOAP document service client. It holds XmlSerializer-mapped data
' types for a search query, a color value and a family of session types, plus wrapped request and
' response message contracts for login, logoff, license checks, file cabinets, stamps and dialogs.
' A Query is built from arrays of key/value pair objects, which is how dictionaries appear in this
' XML; each pair joins a Field or SystemFields key to a QueryConditionValue or a SortOrder.
' LoginResponse.LoginResult is the only place here that produces a ClientServiceSession, and every
' other request carries one as its first body member, so a session from Login is passed into each
' later call and finally into LogoffRequest.
Imports System.ComponentModel
Imports System.Xml.Serialization


''' <summary>
''' Holds a From and a To string for one query condition. Query pairs it with a Field in Conditions
''' and with a SystemFields key in SystemConditions. Both properties are nullable elements, so
''' Nothing is written as an element marked xsi:nil rather than left out.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"),  _
 System.SerializableAttribute()>  _
Public Class QueryConditionValue
    
    Private fromValueField As String
    
    Private toValueField As String
    
    ''' <summary>
    ''' Order 0 puts FromValue before ToValue in the XML. Once any member of a type carries Order,
    ''' XmlSerializer demands it on every serialized member, so a new property here needs its own
    ''' Order value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property FromValue() As String
        Get
            Return Me.fromValueField
        End Get
        Set
            Me.fromValueField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property ToValue() As String
        Get
            Return Me.toValueField
        End Get
        Set
            Me.toValueField = value
        End Set
    End Property
End Class

''' <summary>
''' Describes one search: conditions on fields, keyword conditions, sort fields, the fields to
''' return, a search mode and conditions on system fields. The namespace literal is split with &amp;
''' only for line length; it joins to the same namespace QueryConditionValue uses.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts"),  _
 System.SerializableAttribute()>  _
Public Class Query
    
    ''' <summary>
    ''' Each entry is one Field-to-QueryConditionValue pair, and together they stand for a
    ''' dictionary. Two entries with the same Field key are not merged here and go out as written.
    ''' </summary>
    Private conditionsField() As ArrayOfKeyValueOfFieldQueryConditionValuex_SvZ4_P6qKeyValueOfFieldQueryConditionValuex_SvZ4_P6q
    
    ''' <summary>
    ''' Same dictionary-as-array form as conditionsField, keyed by Field.
    ''' </summary>
    Private keywordConditionsField() As ArrayOfKeyValueOfFieldArrayOfstring_PalKlKoBKeyValueOfFieldArrayOfstring_PalKlKoB
    
    ''' <summary>
    ''' Sort specification: each entry pairs a Field with a SortOrder, and entries are written in
    ''' array order.
    ''' </summary>
    Private orderFieldsField() As ArrayOfKeyValueOfFieldSortOrderdaeIUoKFKeyValueOfFieldSortOrderdaeIUoKF
    
    Private resultFieldsField() As Field
    
    Private searchModeField As SearchMode
    
    ''' <summary>
    ''' Controls whether SearchMode is sent at all. XmlSerializer writes the SearchMode element only
    ''' when this is True, and sets it to True on reading when the element is present. Assigning
    ''' SearchMode alone leaves this False, so that value would be dropped from the request.
    ''' </summary>
    Private searchModeFieldSpecified As Boolean
    
    Private systemConditionsField() As ArrayOfKeyValueOfSystemFieldsQueryConditionValueBg9ymYksKeyValueOfSystemFieldsQueryConditionValueBg9ymYks
    
    ''' <summary>
    ''' Conditions is written first (Order 0). The outer array element is in the data contract
    ''' namespace, while each item is named KeyValueOfFieldQueryConditionValuex_SvZ4_P6q in the
    ''' serialization Arrays namespace; changing either name breaks the match with the service.
    ''' Because the array is nullable, Nothing becomes a nil element.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=0),  _
     System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfFieldQueryConditionValuex_SvZ4_P6q", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)>  _
    Public Property Conditions() As ArrayOfKeyValueOfFieldQueryConditionValuex_SvZ4_P6qKeyValueOfFieldQueryConditionValuex_SvZ4_P6q()
        Get
            Return Me.conditionsField
        End Get
        Set
            Me.conditionsField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Keyword conditions are written second, and their item naming follows the same
    ''' Arrays-namespace rule as Conditions.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=1),  _
     System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfFieldArrayOfstring_PalKlKoB", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)>  _
    Public Property KeywordConditions() As ArrayOfKeyValueOfFieldArrayOfstring_PalKlKoBKeyValueOfFieldArrayOfstring_PalKlKoB()
        Get
            Return Me.keywordConditionsField
        End Get
        Set
            Me.keywordConditionsField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Sort entries are written third, after both condition lists.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=2),  _
     System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfFieldSortOrderdaeIUoKF", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)>  _
    Public Property OrderFields() As ArrayOfKeyValueOfFieldSortOrderdaeIUoKFKeyValueOfFieldSortOrderdaeIUoKF()
        Get
            Return Me.orderFieldsField
        End Get
        Set
            Me.orderFieldsField = value
        End Set
    End Property
    
    ''' <summary>
    ''' There is no XmlArrayItem attribute here, so result field items take their element name and
    ''' namespace from Field's own mapping rather than from the Arrays namespace used by the pair
    ''' lists.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=3)>  _
    Public Property ResultFields() As Field()
        Get
            Return Me.resultFieldsField
        End Get
        Set
            Me.resultFieldsField = value
        End Set
    End Property
    
    ''' <summary>
    ''' SearchMode sits at Order 4 with no nullable flag; whether it appears at all depends on
    ''' SearchModeSpecified.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property SearchMode() As SearchMode
        Get
            Return Me.searchModeField
        End Get
        Set
            Me.searchModeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. The serializer still finds it by its name,
    ''' the property name plus Specified, so renaming either property breaks the link.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property SearchModeSpecified() As Boolean
        Get
            Return Me.searchModeFieldSpecified
        End Get
        Set
            Me.searchModeFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' System-field conditions are written last, each pairing a SystemFields key with a
    ''' QueryConditionValue.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=5),  _
     System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfSystemFieldsQueryConditionValueBg9ymYks", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)>  _
    Public Property SystemConditions() As ArrayOfKeyValueOfSystemFieldsQueryConditionValueBg9ymYksKeyValueOfSystemFieldsQueryConditionValueBg9ymYks()
        Get
            Return Me.systemConditionsField
        End Get
        Set
            Me.systemConditionsField = value
        End Set
    End Property
End Class

''' <summary>
''' One entry of Query.Conditions. AnonymousType means no named schema type is emitted for it. Its
''' elements are Key then Value, both nullable, so an entry with a Nothing Field is still written
''' with a nil Key.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"),  _
 System.SerializableAttribute()>  _
Public Class ArrayOfKeyValueOfFieldQueryConditionValuex_SvZ4_P6qKeyValueOfFieldQueryConditionValuex_SvZ4_P6q
    
    Private keyField As Field
    
    Private valueField As QueryConditionValue
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property Key() As Field
        Get
            Return Me.keyField
        End Get
        Set
            Me.keyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property Value() As QueryConditionValue
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

''' <summary>
''' One entry of Query.OrderFields. Key may be nil, but Value carries no nullable flag, so it is
''' never written as a nil element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"),  _
 System.SerializableAttribute()>  _
Public Class ArrayOfKeyValueOfFieldSortOrderdaeIUoKFKeyValueOfFieldSortOrderdaeIUoKF
    
    Private keyField As Field
    
    Private valueField As SortOrder
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property Key() As Field
        Get
            Return Me.keyField
        End Get
        Set
            Me.keyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Value() As SortOrder
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

''' <summary>
''' One entry of Query.SystemConditions. Here the key is not nullable while the QueryConditionValue
''' may be nil, the reverse of the sort entry.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"),  _
 System.SerializableAttribute()>  _
Public Class ArrayOfKeyValueOfSystemFieldsQueryConditionValueBg9ymYksKeyValueOfSystemFieldsQueryConditionValueBg9ymYks
    
    Private keyField As SystemFields
    
    Private valueField As QueryConditionValue
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Key() As SystemFields
        Get
            Return Me.keyField
        End Get
        Set
            Me.keyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property Value() As QueryConditionValue
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

''' <summary>
''' Carries a color in the System.Drawing data contract namespace, written as knownColor, name,
''' state and value in that order. The element names come from the lowercase property names, so
''' renaming a property changes what goes on the wire. It is sent as the color member of
''' GetStampPictureRequest.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/System.Drawing"),  _
 System.SerializableAttribute()>  _
Public Class Color
    
    Private knownColorField As Short
    
    Private nameField As String
    
    Private stateField As Short
    
    Private valueField As Long
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property knownColor() As Short
        Get
            Return Me.knownColorField
        End Get
        Set
            Me.knownColorField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property state() As Short
        Get
            Return Me.stateField
        End Get
        Set
            Me.stateField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Inside this setter, value is the implicit setter parameter, which shadows the property of
    ''' the same name. The assignment therefore stores the incoming Long, not the current property
    ''' value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property value() As Long
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

''' <summary>
''' Session type that adds a document session ID and a file name to SessionBase. The XmlInclude
''' attributes let a FileUploadSession or FileDownloadSession stand where FileSession is declared,
''' identified by xsi:type. A new subclass needs its own XmlInclude here, or serializing it through
''' this type fails.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(FileUploadSession)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(FileDownloadSession)),  _
 System.SerializableAttribute()>  _
Public Class FileSession
    Inherits SessionBase
    
    Private documentSessionIDField As String
    
    Private fileNameField As String
    
    ''' <summary>
    ''' DocumentSessionID has no nullable flag, so a Nothing ID is left out of the XML rather than
    ''' sent as nil; FileName may be nil. XmlSerializer writes the inherited SessionBase members
    ''' before these two.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property DocumentSessionID() As String
        Get
            Return Me.documentSessionIDField
        End Get
        Set
            Me.documentSessionIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property FileName() As String
        Get
            Return Me.fileNameField
        End Get
        Set
            Me.fileNameField = value
        End Set
    End Property
End Class

''' <summary>
''' Adds no members. It differs from FileSession only in the xsi:type name written for it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts"),  _
 System.SerializableAttribute()>  _
Public Class FileDownloadSession
    Inherits FileSession
End Class

''' <summary>
''' Also adds nothing. Only its type name on the wire tells it apart from FileDownloadSession.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts"),  _
 System.SerializableAttribute()>  _
Public Class FileUploadSession
    Inherits FileSession
End Class

''' <summary>
''' Adds nothing to SessionBase; its only wire difference is its type name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts"),  _
 System.SerializableAttribute()>  _
Public Class DocumentSession
    Inherits SessionBase
End Class

''' <summary>
''' Has the same shape as DocumentSession, so only the serialized type name distinguishes the two.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts"),  _
 System.SerializableAttribute()>  _
Public Class ResultListSession
    Inherits SessionBase
End Class

''' <summary>
''' Likewise has no members of its own beyond those inherited from SessionBase.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataC" & _
    "ontracts"),  _
 System.SerializableAttribute()>  _
Public Class FileCabinetSession
    Inherits SessionBase
End Class

''' <summary>
''' Wrapped message for the Login operation. The body is one Login element in the service namespace
''' holding userName, password and organization in that order. The members are public fields, not
''' properties, and each one sends Nothing as a nil element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Login", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class LoginRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public userName As String
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public password As String
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2)>  _
    Public organization As String
    
    ''' <summary>
    ''' The parameterless constructor lets the serializer create an empty instance before filling
    ''' its fields; keep it when adding other constructors.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Arguments are assigned in body order. Me. is needed because each parameter has the same name
    ''' as the field it sets.
    ''' </summary>
    Public Sub New(ByVal userName As String, ByVal password As String, ByVal organization As String)
        MyBase.New
        Me.userName = userName
        Me.password = password
        Me.organization = organization
    End Sub
End Class

''' <summary>
''' Reply to Login. LoginResult is the ClientServiceSession that every other request here carries,
''' and a nil element reads back as Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="LoginResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class LoginResponse
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public LoginResult As ClientServiceSession
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal LoginResult As ClientServiceSession)
        MyBase.New
        Me.LoginResult = LoginResult
    End Sub
End Class

''' <summary>
''' Ends a session by sending the ClientServiceSession from LoginResult back as clientSession.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Logoff", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class LogoffRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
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
''' Has no body members, so the reply is an empty wrapper element whose arrival only shows that the
''' call finished.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="LogoffResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class LogoffResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Asks about a license for one ProductTypes value within the session. productType has no
''' XmlElement attribute, so unlike clientSession it has no nullable flag.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="HasValidLicense", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class HasValidLicenseRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public clientSession As ClientServiceSession
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public productType As ProductTypes
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal clientSession As ClientServiceSession, ByVal productType As ProductTypes)
        MyBase.New
        Me.clientSession = clientSession
        Me.productType = productType
    End Sub
End Class

''' <summary>
''' HasValidLicenseResult defaults to False, so an instance made with the parameterless constructor
''' reads as no valid license until the field is set.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="HasValidLicenseResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class HasValidLicenseResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public HasValidLicenseResult As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal HasValidLicenseResult As Boolean)
        MyBase.New
        Me.HasValidLicenseResult = HasValidLicenseResult
    End Sub
End Class

''' <summary>
''' Only the session is sent; the reply lists the file cabinets for it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAvailableFileCabinets", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAvailableFileCabinetsRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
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
''' The result array is nullable, so Nothing arrives as a nil element and is distinct on the wire
''' from an empty array with zero items. The wrapper element is in the service namespace, while each
''' FileCabinet item is in the data contract namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAvailableFileCabinetsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAvailableFileCabinetsResponse
    
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public GetAvailableFileCabinetsResult() As FileCabinet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetAvailableFileCabinetsResult() As FileCabinet)
        MyBase.New
        Me.GetAvailableFileCabinetsResult = GetAvailableFileCabinetsResult
    End Sub
End Class

''' <summary>
''' Sends the session with a StampScope; like productType in HasValidLicenseRequest, scope has no
''' nullable flag.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAvailableStamps", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAvailableStampsRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public clientSession As ClientServiceSession
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public scope As StampScope
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal clientSession As ClientServiceSession, ByVal scope As StampScope)
        MyBase.New
        Me.clientSession = clientSession
        Me.scope = scope
    End Sub
End Class

''' <summary>
''' Returns a Stamp array in the same nullable, two-namespace form as
''' GetAvailableFileCabinetsResult. Each Stamp can be sent back in GetStampDialogRequest or
''' GetStampPictureRequest.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAvailableStampsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetAvailableStampsResponse
    
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public GetAvailableStampsResult() As Stamp
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetAvailableStampsResult() As Stamp)
        MyBase.New
        Me.GetAvailableStampsResult = GetAvailableStampsResult
    End Sub
End Class

''' <summary>
''' Sends one Stamp with the session and gets a DialogDefinition back.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetStampDialog", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetStampDialogRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public clientSession As ClientServiceSession
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public stamp As Stamp
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal clientSession As ClientServiceSession, ByVal stamp As Stamp)
        MyBase.New
        Me.clientSession = clientSession
        Me.stamp = stamp
    End Sub
End Class

''' <summary>
''' Returns the same DialogDefinition type as GetDialogDefinitionResult, so code that reads a dialog
''' definition can handle both replies.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetStampDialogResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetStampDialogResponse
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public GetStampDialogResult As DialogDefinition
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetStampDialogResult As DialogDefinition)
        MyBase.New
        Me.GetStampDialogResult = GetStampDialogResult
    End Sub
End Class

''' <summary>
''' Has six body members in fixed order: session, stamp, hasColor, color, dpiX, dpiY. Only
''' clientSession and stamp carry a nullable XmlElement flag; the Boolean, the Color and the two
''' Integer values are sent without one.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetStampPicture", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetStampPictureRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public clientSession As ClientServiceSession
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public stamp As Stamp
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2)>  _
    Public hasColor As Boolean
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=3)>  _
    Public color As Color
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=4)>  _
    Public dpiX As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=5)>  _
    Public dpiY As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Assigns all six values positionally. Swapping dpiX and dpiY at a call site compiles without
    ''' complaint because both are Integer.
    ''' </summary>
    Public Sub New(ByVal clientSession As ClientServiceSession, ByVal stamp As Stamp, ByVal hasColor As Boolean, ByVal color As Color, ByVal dpiX As Integer, ByVal dpiY As Integer)
        MyBase.New
        Me.clientSession = clientSession
        Me.stamp = stamp
        Me.hasColor = hasColor
        Me.color = color
        Me.dpiX = dpiX
        Me.dpiY = dpiY
    End Sub
End Class

''' <summary>
''' The picture comes back as a single nullable String rather than a byte array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetStampPictureResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetStampPictureResponse
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public GetStampPictureResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetStampPictureResult As String)
        MyBase.New
        Me.GetStampPictureResult = GetStampPictureResult
    End Sub
End Class

''' <summary>
''' Requests the dialogs of one DialogType. The member is bracketed because Type is a reserved word
''' in Visual Basic; the brackets do not appear in the element name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDialogs", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDialogsRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public clientSession As ClientServiceSession
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public [type] As DialogType
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal clientSession As ClientServiceSession, ByVal [type] As DialogType)
        MyBase.New
        Me.clientSession = clientSession
        Me.[type] = [type]
    End Sub
End Class

''' <summary>
''' Returns a Dialog array in the same nullable, two-namespace form; each Dialog can be passed as
''' GetDialogDefinitionRequest.dialog.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDialogsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDialogsResponse
    
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public GetDialogsResult() As Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDialogsResult() As Dialog)
        MyBase.New
        Me.GetDialogsResult = GetDialogsResult
    End Sub
End Class

''' <summary>
''' Sends one Dialog with the session to fetch its DialogDefinition.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDialogDefinition", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDialogDefinitionRequest
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public clientSession As ClientServiceSession
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public dialog As Dialog
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Assigns the session and the dialog in body order.
    ''' </summary>
    Public Sub New(ByVal clientSession As ClientServiceSession, ByVal dialog As Dialog)
        MyBase.New
        Me.clientSession = clientSession
        Me.dialog = dialog
    End Sub
End Class

''' <summary>
''' The result is nullable: a nil element leaves GetDialogDefinitionResult as Nothing, the same as
''' after the parameterless constructor.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDialogDefinitionResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDialogDefinitionResponse
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true),  _
     System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public GetDialogDefinitionResult As DialogDefinition
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDialogDefinitionResult As DialogDefinition)
        MyBase.New
        Me.GetDialogDefinitionResult = GetDialogDefinitionResult
    End Sub
End Class
