' Maps a family of nested data classes onto XML elements through XmlSerializer attributes, all in
' one shared contract namespace, so the attributes rather than any code decide element names,
' order, nil handling and which derived types may appear. DialogQuery nests a DialogDefinition,
' which holds a Dialog pointing at a FileCabinet plus an array of DialogField, and it also holds
' sort entries pairing a DialogField with a SortOrder. QueryResult carries text columns and a
' DocID, while ResultSchema lists ColumnSchema entries with a name and FieldType. Files and
' IndexFields share the ProperyEnumerator base, and Dialog and Stamp share Guid and Name through
' DataObject. Value-type members reach the XML only when their matching Specified flag is True.
Imports System.Xml.Serialization


<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class Files
    Inherits jalvinex.ProperyEnumerator
    
    ''' <summary>
    ''' Every backing field here begins as Nothing, so unless a caller sets it, each slot is still
    ''' written as an empty element carrying xsi:nil, because each property below is marked
    ''' IsNullable.
    ''' </summary>
    Private fileData1Field As String
    
    Private fileData10Field As String
    
    Private fileData2Field As String
    
    Private fileData3Field As String
    
    Private fileData4Field As String
    
    Private fileData5Field As String
    
    Private fileData6Field As String
    
    Private fileData7Field As String
    
    Private fileData8Field As String
    
    Private fileData9Field As String
    
    ''' <summary>
    ''' Moving these declarations around has no effect on the XML; the Order values on the
    ''' properties alone fix where each element is written.
    ''' </summary>
    Private fileName1Field As String
    
    Private fileName10Field As String
    
    Private fileName2Field As String
    
    Private fileName3Field As String
    
    Private fileName4Field As String
    
    Private fileName5Field As String
    
    Private fileName6Field As String
    
    Private fileName7Field As String
    
    Private fileName8Field As String
    
    Private fileName9Field As String
    
    ''' <summary>
    ''' Order values follow the text sort of the member names, not their numeric suffix: FileData1
    ''' is 0, FileData10 is 1, FileData2 is 2, and so on up to FileData9 at 9, then FileName1 starts
    ''' at 10. Once any member of a class sets Order, XmlSerializer requires every serialized member
    ''' of that class to set one, so a new property here must also be given an Order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property FileData1() As String
        Get
            ' Getters and setters pass the string straight through with no checks, so empty
            ' strings, whitespace and Nothing are all kept as given; only Nothing becomes a nil
            ' element.
            Return Me.fileData1Field
        End Get
        Set
            Me.fileData1Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' FileData10 sits at Order 1, right after FileData1 and before FileData2, so in the XML the
    ''' tenth data slot appears second.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property FileData10() As String
        Get
            Return Me.fileData10Field
        End Get
        Set
            Me.fileData10Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=2)>  _
    Public Property FileData2() As String
        Get
            Return Me.fileData2Field
        End Get
        Set
            Me.fileData2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
    Public Property FileData3() As String
        Get
            Return Me.fileData3Field
        End Get
        Set
            Me.fileData3Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
    Public Property FileData4() As String
        Get
            Return Me.fileData4Field
        End Get
        Set
            Me.fileData4Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=5)>  _
    Public Property FileData5() As String
        Get
            Return Me.fileData5Field
        End Get
        Set
            Me.fileData5Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=6)>  _
    Public Property FileData6() As String
        Get
            Return Me.fileData6Field
        End Get
        Set
            Me.fileData6Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=7)>  _
    Public Property FileData7() As String
        Get
            Return Me.fileData7Field
        End Get
        Set
            Me.fileData7Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=8)>  _
    Public Property FileData8() As String
        Get
            Return Me.fileData8Field
        End Get
        Set
            Me.fileData8Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=9)>  _
    Public Property FileData9() As String
        Get
            Return Me.fileData9Field
        End Get
        Set
            Me.fileData9Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' FileName slots take Orders 10 through 19 in the same text sort, so FileName1 lands ten
    ''' positions after FileData1 rather than beside it, and FileName10 at Order 11 comes before
    ''' FileName2 at Order 12.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=10)>  _
    Public Property FileName1() As String
        Get
            Return Me.fileName1Field
        End Get
        Set
            Me.fileName1Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=11)>  _
    Public Property FileName10() As String
        Get
            Return Me.fileName10Field
        End Get
        Set
            Me.fileName10Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=12)>  _
    Public Property FileName2() As String
        Get
            Return Me.fileName2Field
        End Get
        Set
            Me.fileName2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=13)>  _
    Public Property FileName3() As String
        Get
            Return Me.fileName3Field
        End Get
        Set
            Me.fileName3Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=14)>  _
    Public Property FileName4() As String
        Get
            Return Me.fileName4Field
        End Get
        Set
            Me.fileName4Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=15)>  _
    Public Property FileName5() As String
        Get
            Return Me.fileName5Field
        End Get
        Set
            Me.fileName5Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=16)>  _
    Public Property FileName6() As String
        Get
            Return Me.fileName6Field
        End Get
        Set
            Me.fileName6Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=17)>  _
    Public Property FileName7() As String
        Get
            Return Me.fileName7Field
        End Get
        Set
            Me.fileName7Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=18)>  _
    Public Property FileName8() As String
        Get
            Return Me.fileName8Field
        End Get
        Set
            Me.fileName8Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' FileName9 closes the sequence at Order 19, the highest Order in this class.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=19)>  _
    Public Property FileName9() As String
        Get
            Return Me.fileName9Field
        End Get
        Set
            Me.fileName9Field = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(IndexFields)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(Files))>  _
Partial Public Class ProperyEnumerator
    
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class IndexFields
    Inherits jalvinex.ProperyEnumerator
    
    ''' <summary>
    ''' Names and values run from 1 to 25, each a nullable string with no link enforced between a
    ''' NameN and its ValueN; a name can be set without a value and both are still written, the
    ''' empty side as a nil element.
    ''' </summary>
    Private name1Field As String
    
    Private name10Field As String
    
    Private name11Field As String
    
    Private name12Field As String
    
    Private name13Field As String
    
    Private name14Field As String
    
    Private name15Field As String
    
    Private name16Field As String
    
    Private name17Field As String
    
    Private name18Field As String
    
    Private name19Field As String
    
    Private name2Field As String
    
    Private name20Field As String
    
    Private name21Field As String
    
    Private name22Field As String
    
    Private name23Field As String
    
    Private name24Field As String
    
    Private name25Field As String
    
    Private name3Field As String
    
    Private name4Field As String
    
    Private name5Field As String
    
    Private name6Field As String
    
    Private name7Field As String
    
    Private name8Field As String
    
    Private name9Field As String
    
    ''' <summary>
    ''' Value fields hold plain text whatever the field is meant to contain, so numbers or dates
    ''' must already be formatted as strings before being stored here.
    ''' </summary>
    Private value1Field As String
    
    Private value10Field As String
    
    Private value11Field As String
    
    Private value12Field As String
    
    Private value13Field As String
    
    Private value14Field As String
    
    Private value15Field As String
    
    Private value16Field As String
    
    Private value17Field As String
    
    Private value18Field As String
    
    Private value19Field As String
    
    Private value2Field As String
    
    Private value20Field As String
    
    Private value21Field As String
    
    Private value22Field As String
    
    Private value23Field As String
    
    Private value24Field As String
    
    Private value25Field As String
    
    Private value3Field As String
    
    Private value4Field As String
    
    Private value5Field As String
    
    Private value6Field As String
    
    Private value7Field As String
    
    Private value8Field As String
    
    Private value9Field As String
    
    ''' <summary>
    ''' Order again follows the text sort of the names: Name1 is 0, Name10 through Name19 are 1 to
    ''' 10, Name2 is 11, Name20 through Name25 are 12 to 17, and Name3 through Name9 are 18 to 24.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property Name1() As String
        Get
            Return Me.name1Field
        End Get
        Set
            Me.name1Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property Name10() As String
        Get
            Return Me.name10Field
        End Get
        Set
            Me.name10Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=2)>  _
    Public Property Name11() As String
        Get
            Return Me.name11Field
        End Get
        Set
            Me.name11Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
    Public Property Name12() As String
        Get
            Return Me.name12Field
        End Get
        Set
            Me.name12Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
    Public Property Name13() As String
        Get
            Return Me.name13Field
        End Get
        Set
            Me.name13Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=5)>  _
    Public Property Name14() As String
        Get
            Return Me.name14Field
        End Get
        Set
            Me.name14Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=6)>  _
    Public Property Name15() As String
        Get
            Return Me.name15Field
        End Get
        Set
            Me.name15Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=7)>  _
    Public Property Name16() As String
        Get
            Return Me.name16Field
        End Get
        Set
            Me.name16Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=8)>  _
    Public Property Name17() As String
        Get
            Return Me.name17Field
        End Get
        Set
            Me.name17Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=9)>  _
    Public Property Name18() As String
        Get
            Return Me.name18Field
        End Get
        Set
            Me.name18Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=10)>  _
    Public Property Name19() As String
        Get
            Return Me.name19Field
        End Get
        Set
            Me.name19Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Name2 at Order 11 comes after Name19, so reading the XML top to bottom shows the names as 1,
    ''' 10, 11 and onward, not 1, 2, 3.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=11)>  _
    Public Property Name2() As String
        Get
            Return Me.name2Field
        End Get
        Set
            Me.name2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=12)>  _
    Public Property Name20() As String
        Get
            Return Me.name20Field
        End Get
        Set
            Me.name20Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=13)>  _
    Public Property Name21() As String
        Get
            Return Me.name21Field
        End Get
        Set
            Me.name21Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=14)>  _
    Public Property Name22() As String
        Get
            Return Me.name22Field
        End Get
        Set
            Me.name22Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=15)>  _
    Public Property Name23() As String
        Get
            Return Me.name23Field
        End Get
        Set
            Me.name23Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=16)>  _
    Public Property Name24() As String
        Get
            Return Me.name24Field
        End Get
        Set
            Me.name24Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=17)>  _
    Public Property Name25() As String
        Get
            Return Me.name25Field
        End Get
        Set
            Me.name25Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=18)>  _
    Public Property Name3() As String
        Get
            Return Me.name3Field
        End Get
        Set
            Me.name3Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=19)>  _
    Public Property Name4() As String
        Get
            Return Me.name4Field
        End Get
        Set
            Me.name4Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=20)>  _
    Public Property Name5() As String
        Get
            Return Me.name5Field
        End Get
        Set
            Me.name5Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=21)>  _
    Public Property Name6() As String
        Get
            Return Me.name6Field
        End Get
        Set
            Me.name6Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=22)>  _
    Public Property Name7() As String
        Get
            Return Me.name7Field
        End Get
        Set
            Me.name7Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=23)>  _
    Public Property Name8() As String
        Get
            Return Me.name8Field
        End Get
        Set
            Me.name8Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=24)>  _
    Public Property Name9() As String
        Get
            Return Me.name9Field
        End Get
        Set
            Me.name9Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Values begin at Order 25, after all 25 names, so Name7 at Order 22 and Value7 at Order 47
    ''' are 25 elements apart; the same text sort applies here, with Value10 at 26 and Value2 at 36.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=25)>  _
    Public Property Value1() As String
        Get
            Return Me.value1Field
        End Get
        Set
            Me.value1Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=26)>  _
    Public Property Value10() As String
        Get
            Return Me.value10Field
        End Get
        Set
            Me.value10Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=27)>  _
    Public Property Value11() As String
        Get
            Return Me.value11Field
        End Get
        Set
            Me.value11Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=28)>  _
    Public Property Value12() As String
        Get
            Return Me.value12Field
        End Get
        Set
            Me.value12Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=29)>  _
    Public Property Value13() As String
        Get
            Return Me.value13Field
        End Get
        Set
            Me.value13Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=30)>  _
    Public Property Value14() As String
        Get
            Return Me.value14Field
        End Get
        Set
            Me.value14Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=31)>  _
    Public Property Value15() As String
        Get
            Return Me.value15Field
        End Get
        Set
            Me.value15Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=32)>  _
    Public Property Value16() As String
        Get
            Return Me.value16Field
        End Get
        Set
            Me.value16Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=33)>  _
    Public Property Value17() As String
        Get
            Return Me.value17Field
        End Get
        Set
            Me.value17Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=34)>  _
    Public Property Value18() As String
        Get
            Return Me.value18Field
        End Get
        Set
            Me.value18Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=35)>  _
    Public Property Value19() As String
        Get
            Return Me.value19Field
        End Get
        Set
            Me.value19Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=36)>  _
    Public Property Value2() As String
        Get
            Return Me.value2Field
        End Get
        Set
            Me.value2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=37)>  _
    Public Property Value20() As String
        Get
            Return Me.value20Field
        End Get
        Set
            Me.value20Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=38)>  _
    Public Property Value21() As String
        Get
            Return Me.value21Field
        End Get
        Set
            Me.value21Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=39)>  _
    Public Property Value22() As String
        Get
            Return Me.value22Field
        End Get
        Set
            Me.value22Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=40)>  _
    Public Property Value23() As String
        Get
            Return Me.value23Field
        End Get
        Set
            Me.value23Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=41)>  _
    Public Property Value24() As String
        Get
            Return Me.value24Field
        End Get
        Set
            Me.value24Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=42)>  _
    Public Property Value25() As String
        Get
            Return Me.value25Field
        End Get
        Set
            Me.value25Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=43)>  _
    Public Property Value3() As String
        Get
            Return Me.value3Field
        End Get
        Set
            Me.value3Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=44)>  _
    Public Property Value4() As String
        Get
            Return Me.value4Field
        End Get
        Set
            Me.value4Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=45)>  _
    Public Property Value5() As String
        Get
            Return Me.value5Field
        End Get
        Set
            Me.value5Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=46)>  _
    Public Property Value6() As String
        Get
            Return Me.value6Field
        End Get
        Set
            Me.value6Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=47)>  _
    Public Property Value7() As String
        Get
            Return Me.value7Field
        End Get
        Set
            Me.value7Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=48)>  _
    Public Property Value8() As String
        Get
            Return Me.value8Field
        End Get
        Set
            Me.value8Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Value9 ends the sequence at Order 49, giving fifty elements per instance, since nil slots
    ''' are written too.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=49)>  _
    Public Property Value9() As String
        Get
            Return Me.value9Field
        End Get
        Set
            Me.value9Field = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class QueryResult
    
    ''' <summary>
    ''' Column entries are held as strings regardless of any FieldType a ColumnSchema declares, so
    ''' conversion to other types happens in calling code.
    ''' </summary>
    Private columnsField() As String
    
    ''' <summary>
    ''' An Integer defaults to 0, so a DocID of 0 cannot by itself tell a real value from an unset
    ''' one; DocIDSpecified carries that difference.
    ''' </summary>
    Private docIDField As Integer
    
    ''' <summary>
    ''' Starts False, so a new QueryResult leaves DocID out of the XML until a caller sets the flag.
    ''' </summary>
    Private docIDFieldSpecified As Boolean
    
    ''' <summary>
    ''' The array is written as a Columns wrapper whose children are string elements in the
    ''' serialization Arrays namespace. A Nothing array gives a nil wrapper, while an empty array
    ''' gives an empty wrapper, so the two stay distinguishable.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=0),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
    Public Property Columns() As String()
        Get
            ' The getter hands back the array itself, not a copy, so edits made through it change
            ' this QueryResult's contents.
            Return Me.columnsField
        End Get
        Set
            Me.columnsField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlSerializer writes DocID only when DocIDSpecified is True: setting DocID to 42 but leaving
    ''' the flag False sends no DocID element at all, and a round trip then yields 0.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property DocID() As Integer
        Get
            Return Me.docIDField
        End Get
        Set
            Me.docIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the flag from becoming an element of its own; when reading, XmlSerializer
    ''' sets it to True whenever a DocID element was present.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DocIDSpecified() As Boolean
        Get
            Return Me.docIDFieldSpecified
        End Get
        Set
            Me.docIDFieldSpecified = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class ColumnSchema
    
    Private nameField As String
    
    Private typeField As FieldType
    
    Private typeFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Type is a FieldType value written by its member name; like the other value-type members here
    ''' it appears in the XML only with TypeSpecified set to True, otherwise a round trip leaves the
    ''' enum's default value 0.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Type() As FieldType
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Set automatically on read when a Type element is present; a ColumnSchema built by hand needs
    ''' it set explicitly.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TypeSpecified() As Boolean
        Get
            Return Me.typeFieldSpecified
        End Get
        Set
            Me.typeFieldSpecified = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class ResultSchema
    
    Private columnSchemaField() As ColumnSchema
    
    ''' <summary>
    ''' With no XmlArrayItem attribute, each entry is written as an element named after its type,
    ''' ColumnSchema, inside a wrapper also named ColumnSchema after this property, so wrapper and
    ''' items share one name.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=0)>  _
    Public Property ColumnSchema() As ColumnSchema()
        Get
            Return Me.columnSchemaField
        End Get
        Set
            Me.columnSchemaField = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class DialogQuery
    
    Private dialogDefinitionField As DialogDefinition
    
    Private orderFieldsField() As ArrayOfKeyValueOfDialogFieldSortOrderdaeIUoKFKeyValueOfDialogFieldSortOrderdaeIUoKF
    
    ''' <summary>
    ''' SearchMode is a value type and cannot be unset by itself; SearchModeSpecified tracks whether
    ''' it is sent.
    ''' </summary>
    Private searchModeField As SearchMode
    
    ''' <summary>
    ''' Starts False, so a new DialogQuery writes no SearchMode element.
    ''' </summary>
    Private searchModeFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property DialogDefinition() As DialogDefinition
        Get
            Return Me.dialogDefinitionField
        End Get
        Set
            Me.dialogDefinitionField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Each item is written as a KeyValueOfDialogFieldSortOrderdaeIUoKF element in the Arrays
    ''' namespace holding a Key and a Value, so the array stands in for a map from DialogField to
    ''' SortOrder. XmlSerializer keeps no object identity, so a DialogField used both here and in
    ''' DialogFields is written twice as separate copies and comes back as two distinct objects.
    ''' Duplicate keys are not detected.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=1),  _
     System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfDialogFieldSortOrderdaeIUoKF", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)>  _
    Public Property OrderFields() As ArrayOfKeyValueOfDialogFieldSortOrderdaeIUoKFKeyValueOfDialogFieldSortOrderdaeIUoKF()
        Get
            ' Returns the array itself, so changing an entry through this getter changes the
            ' query's sort order in place.
            Return Me.orderFieldsField
        End Get
        Set
            Me.orderFieldsField = value
        End Set
    End Property
    
    ''' <summary>
    ''' SearchMode is written only when SearchModeSpecified is True; with the flag False the element
    ''' is left out entirely, whatever value SearchMode holds.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property SearchMode() As SearchMode
        Get
            Return Me.searchModeField
        End Get
        Set
            Me.searchModeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property SearchModeSpecified() As Boolean
        Get
            Return Me.searchModeFieldSpecified
        End Get
        Set
            Me.searchModeFieldSpecified = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class DialogDefinition
    
    Private dialogField As Dialog
    
    ''' <summary>
    ''' Each entry is a full DialogField object carrying its own value, keyword list and flags, not
    ''' a reference by name.
    ''' </summary>
    Private dialogFieldsField() As DialogField
    
    Private isDefaultField As Boolean
    
    Private isDefaultFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property Dialog() As Dialog
        Get
            Return Me.dialogField
        End Get
        Set
            Me.dialogField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Nothing gives a nil DialogFields wrapper and an empty array gives an empty one, so the two
    ''' cases stay distinguishable in the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=1)>  _
    Public Property DialogFields() As DialogField()
        Get
            Return Me.dialogFieldsField
        End Get
        Set
            Me.dialogFieldsField = value
        End Set
    End Property
    
    ''' <summary>
    ''' IsDefault and IsDefaultSpecified together give three outcomes: flag False writes nothing,
    ''' flag True with IsDefault False writes false, and flag True with IsDefault True writes true.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property IsDefault() As Boolean
        Get
            Return Me.isDefaultField
        End Get
        Set
            Me.isDefaultField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property IsDefaultSpecified() As Boolean
        Get
            Return Me.isDefaultFieldSpecified
        End Get
        Set
            Me.isDefaultFieldSpecified = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class Dialog
    Inherits jalvinex.DataObject
    
    ''' <summary>
    ''' Dialog inherits Guid and Name from DataObject, and XmlSerializer writes base-class elements
    ''' first, so the element order is Guid, Name, FileCabinet, Type.
    ''' </summary>
    Private fileCabinetField As FileCabinet
    
    ''' <summary>
    ''' The dialog's own Type is a DialogType and is separate from the DialogFieldType on each of
    ''' its fields; the two are set independently.
    ''' </summary>
    Private typeField As DialogType
    
    Private typeFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property FileCabinet() As FileCabinet
        Get
            Return Me.fileCabinetField
        End Get
        Set
            Me.fileCabinetField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Type follows the same Specified convention as the other enum members: without TypeSpecified
    ''' set, no Type element is written.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Type() As DialogType
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TypeSpecified() As Boolean
        Get
            Return Me.typeFieldSpecified
        End Get
        Set
            Me.typeFieldSpecified = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class FileCabinet
    
    ''' <summary>
    ''' Three string fields make up a cabinet reference, and none is checked here, so a FileCabinet
    ''' may be written with any of them empty.
    ''' </summary>
    Private dBNameField As String
    
    Private idField As String
    
    Private nameField As String
    
    ''' <summary>
    ''' DBName and Name are nullable but Id is not: a Nothing DBName is written as a nil element,
    ''' while a Nothing Id is simply left out, so the XML has no Id element at all.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property DBName() As String
        Get
            Return Me.dBNameField
        End Get
        Set
            Me.dBNameField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Id is a String, not a numeric or Guid type, so any text passes through unchecked.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=2)>  _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(Dialog)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(Stamp))>  _
Partial Public Class DataObject
    
    ''' <summary>
    ''' Dialog and Stamp inherit these members; the XmlInclude entries on this class let a member
    ''' typed as DataObject hold either subclass, which XmlSerializer then marks with an xsi:type
    ''' attribute.
    ''' </summary>
    Private guidField As String
    
    Private nameField As String
    
    ''' <summary>
    ''' Guid is kept as plain text with no format check, and Guid and Name are written first inside
    ''' every Dialog and Stamp element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property Guid() As String
        Get
            Return Me.guidField
        End Get
        Set
            Me.guidField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class Stamp
    Inherits jalvinex.DataObject
    
    ''' <summary>
    ''' Stamp adds a StampType to the Guid and Name it inherits from DataObject.
    ''' </summary>
    Private typeField As StampType
    
    Private typeFieldSpecified As Boolean
    
    ''' <summary>
    ''' Order 0 here is counted within Stamp alone; the inherited Guid and Name still come first, so
    ''' Type is the third element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Type() As StampType
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TypeSpecified() As Boolean
        Get
            Return Me.typeFieldSpecified
        End Get
        Set
            Me.typeFieldSpecified = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataCon"& _
    "tracts")>  _
Partial Public Class DialogField
    
    ''' <summary>
    ''' Field values and limits are held as text: Value and MaxValue are strings, and nothing in
    ''' this class parses or compares them.
    ''' </summary>
    Private dBNameField As String
    
    Private fieldTypeField As DialogFieldType
    
    Private fieldTypeFieldSpecified As Boolean
    
    ''' <summary>
    ''' The property for this field is FileCabinetField, so its backing field ends in FieldField;
    ''' the property name is what sets the XML element name, so renaming the property changes the
    ''' XML.
    ''' </summary>
    Private fileCabinetFieldField As Field
    
    Private keywordValuesField() As String
    
    Private maxValueField As String
    
    Private nameField As String
    
    Private readonlyField As Boolean
    
    Private readonlyFieldSpecified As Boolean
    
    Private useMinMaxValuesField As Boolean
    
    Private useMinMaxValuesFieldSpecified As Boolean
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property DBName() As String
        Get
            Return Me.dBNameField
        End Get
        Set
            Me.dBNameField = value
        End Set
    End Property
    
    ''' <summary>
    ''' FieldType, Readonly and UseMinMaxValues each pair with a Specified flag, so a DialogField
    ''' can send any mix of them; for example FieldTypeSpecified True with ReadonlySpecified False
    ''' writes FieldType but no Readonly element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property FieldType() As DialogFieldType
        Get
            Return Me.fieldTypeField
        End Get
        Set
            Me.fieldTypeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property FieldTypeSpecified() As Boolean
        Get
            Return Me.fieldTypeFieldSpecified
        End Get
        Set
            Me.fieldTypeFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' Field is nested whole inside this element; a Nothing value writes a nil FileCabinetField
    ''' element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=2)>  _
    Public Property FileCabinetField() As Field
        Get
            Return Me.fileCabinetFieldField
        End Get
        Set
            Me.fileCabinetFieldField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Written the same way as Columns on QueryResult: a wrapper of string items in the Arrays
    ''' namespace, with Nothing giving a nil wrapper and an empty array an empty one.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=3),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
    Public Property KeywordValues() As String()
        Get
            Return Me.keywordValuesField
        End Get
        Set
            Me.keywordValuesField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
    Public Property MaxValue() As String
        Get
            Return Me.maxValueField
        End Get
        Set
            Me.maxValueField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=5)>  _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The brackets escape the name because ReadOnly is a Visual Basic keyword; the XML element is
    ''' still named Readonly.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
    Public Property [Readonly]() As Boolean
        Get
            Return Me.readonlyField
        End Get
        Set
            Me.readonlyField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Without this flag, setting Readonly to True alone writes no element, and a round trip
    ''' returns False.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ReadonlySpecified() As Boolean
        Get
            Return Me.readonlyFieldSpecified
        End Get
        Set
            Me.readonlyFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' UseMinMaxValues is written at Order 7, between Readonly and Value, and like the other
    ''' Boolean members here it needs its Specified flag to appear.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
    Public Property UseMinMaxValues() As Boolean
        Get
            Return Me.useMinMaxValuesField
        End Get
        Set
            Me.useMinMaxValuesField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property UseMinMaxValuesSpecified() As Boolean
        Get
            Return Me.useMinMaxValuesFieldSpecified
        End Get
        Set
            Me.useMinMaxValuesFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' Value closes the element at Order 8 and, being a nullable string, is always written, as nil
    ''' when Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=8)>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.648"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", AnonymousType:=true)>  _
Partial Public Class ArrayOfKeyValueOfDialogFieldSortOrderdaeIUoKFKeyValueOfDialogFieldSortOrderdaeIUoKF
    
    ''' <summary>
    ''' AnonymousType means this class has no named XML type of its own; it only gives the shape of
    ''' each sort entry element in the Arrays namespace.
    ''' </summary>
    Private keyField As DialogField
    
    Private valueField As SortOrder
    
    ''' <summary>
    ''' Key is nullable, so an entry with no DialogField is written with a nil Key rather than
    ''' dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property Key() As DialogField
        Get
            Return Me.keyField
        End Get
        Set
            Me.keyField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Value has no Specified flag, so it is always written; an entry left unset carries
    ''' SortOrder's default, the value 0.
    ''' </summary>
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
