Imports System.Xml.Serialization

' The document services' data types that the generated proxies name but do not hold, written in
' the proxies' own XML conventions, with the members their callers use.

''' <summary>
''' Base of every session the services hand out. SessionID is what ties a later call to the
''' session it continues; the XmlInclude list lets a subclass travel where SessionBase is declared.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"), _
 XmlIncludeAttribute(GetType(ClientServiceSession)), _
 XmlIncludeAttribute(GetType(FileCabinetSession)), _
 XmlIncludeAttribute(GetType(DocumentSession)), _
 XmlIncludeAttribute(GetType(ResultListSession)), _
 XmlIncludeAttribute(GetType(FileSession)), _
 System.SerializableAttribute()> _
Public Class SessionBase

    Private sessionIDField As String

    <XmlElementAttribute(IsNullable:=True, Order:=0)> _
    Public Property SessionID() As String
        Get
            Return Me.sessionIDField
        End Get
        Set(ByVal value As String)
            Me.sessionIDField = value
        End Set
    End Property
End Class

''' <summary>
''' The session a login returns.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"), _
 System.SerializableAttribute()> _
Public Class ClientServiceSession
    Inherits SessionBase
End Class

''' <summary>
''' One index field of a file cabinet, known by its database name.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"), _
 System.SerializableAttribute()> _
Public Class Field

    Private dbNameField As String

    <XmlElementAttribute(IsNullable:=True, Order:=0)> _
    Public Property DbName() As String
        Get
            Return Me.dbNameField
        End Get
        Set(ByVal value As String)
            Me.dbNameField = value
        End Set
    End Property
End Class

''' <summary>
''' The index values of a document, a list of field/value entries.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"), _
 System.SerializableAttribute()> _
Public Class MetaData

    Private contentField() As ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL

    <XmlArrayAttribute(IsNullable:=True, Order:=0), _
     XmlArrayItemAttribute("KeyValueOfFieldstring_SzdRJmwL", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=False)> _
    Public Property Content() As ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL()
        Get
            Return Me.contentField
        End Get
        Set(ByVal value As ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL())
            Me.contentField = value
        End Set
    End Property
End Class

<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"), _
 System.SerializableAttribute()> _
Public Class ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL

    Private keyField As Field

    Private valueField As String

    <XmlElementAttribute(IsNullable:=True, Order:=0)> _
    Public Property Key() As Field
        Get
            Return Me.keyField
        End Get
        Set(ByVal value As Field)
            Me.keyField = value
        End Set
    End Property

    <XmlElementAttribute(IsNullable:=True, Order:=1)> _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As String)
            Me.valueField = value
        End Set
    End Property
End Class

<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"), _
 System.SerializableAttribute()> _
Public Class ArrayOfKeyValueOfFieldArrayOfstring_PalKlKoBKeyValueOfFieldArrayOfstring_PalKlKoB

    Private keyField As Field

    Private valueField() As String

    <XmlElementAttribute(IsNullable:=True, Order:=0)> _
    Public Property Key() As Field
        Get
            Return Me.keyField
        End Get
        Set(ByVal value As Field)
            Me.keyField = value
        End Set
    End Property

    <XmlArrayAttribute(IsNullable:=True, Order:=1), _
     XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> _
    Public Property Value() As String()
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As String())
            Me.valueField = value
        End Set
    End Property
End Class

''' <summary>
''' GetDocument's answer; no caller reads a member of it.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"), _
 System.SerializableAttribute()> _
Public Class DocumentResult
End Class

''' <summary>
''' GetInfo's answer; no caller reads a member of it.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts"), _
 System.SerializableAttribute()> _
Public Class DocumentInfo
End Class
