' Defines three enumerations used in web service messages: the kinds of index field, the kinds of
' dialog, and the kinds of field a dialog may show. Each is marked for XML serialization under a
' fixed namespace.
Option Strict On
Option Explicit On

Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionali"& _ 
    "ty.DataContracts")>  _
Public Enum FieldType
    
    Text = 0
    
    Numeric = 1
    
    ''' <summary>
    ''' The brackets are needed because Date is a Visual Basic keyword. XmlSerializer writes member
    ''' names, so renaming any member here changes the XML that is sent and read.
    ''' </summary>
    [Date] = 2
    
    Keyword = 3
    
    Memo = 4
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.Dialog")>  _
Public Enum DialogType
    
    Search = 0
    
    Store = 1
    
    Info = 2
    
    Resultlist = 3
    
    Resulttree = 4
    
    Stamp = 5
    
    TaskList = 6
    
    Viewer = 7
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.datacontract.org/2004/07/DocuWare.Gapi.Dialog")>  _
Public Enum DialogFieldType
    
    Index = 0
    
    System = 1
    
    ExtendedSystem = 2
    
    Fulltext = 3
    
    Stamp = 4
End Enum
