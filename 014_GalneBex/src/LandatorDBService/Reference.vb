' Defines the data classes and the asynchronous completion results for calls to the
' LandatorDBService endpoint. Each cls class is a plain property bag that XmlSerializer fills
' from, or writes to, XML elements in the service namespace, one element per public read/write
' property, matched by exact, case-sensitive name. Each CompletedEventArgs class wraps an Object
' array passed to its Friend constructor, together with the error, cancellation flag and user
' state of a finished call, and its properties read fixed slots of that array. Every such property
' first calls RaiseExceptionIfNecessary, so a failed or cancelled call throws on access instead of
' yielding a value. Several completion classes return arrays of the cls types, which links the two
' groups. Option Strict Off allows implicit narrowing, but the explicit CType calls still throw at
' run time when a slot holds the wrong type.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LandatorDBService
    
    ''' <summary>
    ''' One row of a device listing as exchanged with the service. XmlSerializer creates it through
    ''' the implicit parameterless constructor and assigns each property from the element of the
    ''' same name. Elements the XML lacks leave their field at the type default. Serializable also
    ''' lets field-copying formatters persist it. For those formatters the private field names
    ''' matter, just as the property names matter for XML.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsLandatorListItem
        
        ''' <summary>
        ''' Integer, so a missing sn element reads as 0, which cannot be told apart from a real 0.
        ''' Element text that is not a whole number within Int32 range makes deserialization fail
        ''' instead of being stored.
        ''' </summary>
        Private snField As Integer
        
        ''' <summary>
        ''' Kept as text here, while clsDistributor carries an Integer C_ID, so comparing the two
        ''' needs an explicit conversion. Nothing means the element was absent, whereas an empty
        ''' element gives an empty string.
        ''' </summary>
        Private c_idField As String
        
        ''' <summary>
        ''' XmlSerializer parses this as an XML dateTime. Without the element the value stays
        ''' Date.MinValue (#1/1/0001#), so ordering a list by this property puts such rows before
        ''' every dated row.
        ''' </summary>
        Private ship_dateField As Date
        
        ''' <summary>
        ''' Free text with no check against allowed values; whatever string the service sends is
        ''' stored unchanged.
        ''' </summary>
        Private typeField As String
        
        ''' <summary>
        ''' Also unvalidated text, and Nothing when the element is missing, so string comparisons on
        ''' it must allow for Nothing.
        ''' </summary>
        Private statusField As String
        
        '''<remarks/>
        Public Property sn() As Integer
            Get
                ' Getters return the stored field directly. For String properties that is Nothing
                ' until a value has been set or read from XML.
                Return Me.snField
            End Get
            Set
                ' Setters store the value as given, with no validation, range check or change
                ' notification. Every property of the cls classes works the same way.
                Me.snField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property c_id() As String
            Get
                Return Me.c_idField
            End Get
            Set
                Me.c_idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ship_date() As Date
            Get
                Return Me.ship_dateField
            End Get
            Set
                Me.ship_dateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsLicence
        
        ''' <summary>
        ''' Licence data as exchanged with the service. The product entries are Strings rather than
        ''' Booleans, so their meaning depends entirely on the text the service sends. The
        ''' protection period, by contrast, is typed as two Dates and two Booleans, which
        ''' XmlSerializer parses strictly.
        ''' </summary>
        Private autoscanField As String
        
        ''' <summary>
        ''' Like autoscan, an unvalidated String. An absent element leaves Nothing and an empty
        ''' element leaves an empty string, and callers testing it must handle both.
        ''' </summary>
        Private presenterField As String
        
        Private landatorField As String
        
        ''' <summary>
        ''' landatorX and landatorG are separate elements matched only on this exact casing.
        ''' XmlSerializer ignores an element spelled landatorx, which leaves this field Nothing
        ''' without any error.
        ''' </summary>
        Private landatorXField As String
        
        Private landatorGField As String
        
        ''' <summary>
        ''' Paired with protection_end to give a period. Nothing here checks that begin is not after
        ''' end. A missing element leaves Date.MinValue, so a period with no begin appears to have
        ''' started at the earliest possible date.
        ''' </summary>
        Private protection_beginField As Date
        
        ''' <summary>
        ''' A missing end also reads as Date.MinValue. For example, with a real begin and no end
        ''' element, end comes out earlier than begin, and a test such as Now &lt; protection_end is
        ''' then False.
        ''' </summary>
        Private protection_endField As Date
        
        ''' <summary>
        ''' False when the element is absent, the same as an explicit false, so a caller cannot tell
        ''' a missing flag from a sent one.
        ''' </summary>
        Private protection_activeField As Boolean
        
        ''' <summary>
        ''' Independent of protection_begin and protection_end. The class does not derive this flag
        ''' from them, so the flag and the dates can disagree, and each must be read as sent.
        ''' </summary>
        Private protection_valid_dateField As Boolean
        
        ''' <summary>
        ''' The camel casing matters: the element must be exactScan exactly, unlike the
        ''' all-lower-case autoscan element above.
        ''' </summary>
        Private exactScanField As String
        
        '''<remarks/>
        Public Property autoscan() As String
            Get
                Return Me.autoscanField
            End Get
            Set
                Me.autoscanField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property presenter() As String
            Get
                Return Me.presenterField
            End Get
            Set
                Me.presenterField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property landator() As String
            Get
                Return Me.landatorField
            End Get
            Set
                Me.landatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property landatorX() As String
            Get
                Return Me.landatorXField
            End Get
            Set
                Me.landatorXField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property landatorG() As String
            Get
                Return Me.landatorGField
            End Get
            Set
                Me.landatorGField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property protection_begin() As Date
            Get
                Return Me.protection_beginField
            End Get
            Set
                Me.protection_beginField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property protection_end() As Date
            Get
                Return Me.protection_endField
            End Get
            Set
                Me.protection_endField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property protection_active() As Boolean
            Get
                Return Me.protection_activeField
            End Get
            Set
                Me.protection_activeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property protection_valid_date() As Boolean
            Get
                Return Me.protection_valid_dateField
            End Get
            Set
                Me.protection_valid_dateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property exactScan() As String
            Get
                Return Me.exactScanField
            End Get
            Set
                Me.exactScanField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsLandatorPrices
        
        ''' <summary>
        ''' Every price is held as a String, in the same form as received. No numeric parsing or
        ''' range check happens here. Retail and dealer values come in pairs, except landatorR,
        ''' which has no dealer counterpart.
        ''' </summary>
        Private landator_retailField As String
        
        ''' <summary>
        ''' Because all prices are text, summing or comparing them needs a parse, and the result
        ''' depends on the decimal separator in the text and the culture used. For example, "12,50"
        ''' parses as 12.5 under a culture that uses a comma separator but as 1250 under one that
        ''' uses the comma for grouping.
        ''' </summary>
        Private autoscan_retailField As String
        
        Private presenter_retailField As String
        
        ''' <summary>
        ''' The element name, with its digit and mixed case, is matched verbatim. A service element
        ''' spelled differently leaves this field Nothing.
        ''' </summary>
        Private landator2sceyeX_retailField As String
        
        ''' <summary>
        ''' Dealer counterpart of landator_retail. The pairing exists by name only, and nothing in
        ''' the class ties the two values together or checks one against the other.
        ''' </summary>
        Private landator_dealerField As String
        
        Private autoscan_dealerField As String
        
        Private presenter_dealerField As String
        
        Private landator2sceyeX_dealerField As String
        
        Private landatorRField As String
        
        Private protection_retailField As String
        
        ''' <summary>
        ''' Completes the retail and dealer pair for protection. Like every price here it is Nothing
        ''' when absent and an empty string for an empty element, so a parse must guard against
        ''' both.
        ''' </summary>
        Private protection_dealerField As String
        
        '''<remarks/>
        Public Property landator_retail() As String
            Get
                Return Me.landator_retailField
            End Get
            Set
                Me.landator_retailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property autoscan_retail() As String
            Get
                Return Me.autoscan_retailField
            End Get
            Set
                Me.autoscan_retailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property presenter_retail() As String
            Get
                Return Me.presenter_retailField
            End Get
            Set
                Me.presenter_retailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property landator2sceyeX_retail() As String
            Get
                Return Me.landator2sceyeX_retailField
            End Get
            Set
                Me.landator2sceyeX_retailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property landator_dealer() As String
            Get
                Return Me.landator_dealerField
            End Get
            Set
                Me.landator_dealerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property autoscan_dealer() As String
            Get
                Return Me.autoscan_dealerField
            End Get
            Set
                Me.autoscan_dealerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property presenter_dealer() As String
            Get
                Return Me.presenter_dealerField
            End Get
            Set
                Me.presenter_dealerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property landator2sceyeX_dealer() As String
            Get
                Return Me.landator2sceyeX_dealerField
            End Get
            Set
                Me.landator2sceyeX_dealerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property landatorR() As String
            Get
                Return Me.landatorRField
            End Get
            Set
                Me.landatorRField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property protection_retail() As String
            Get
                Return Me.protection_retailField
            End Get
            Set
                Me.protection_retailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property protection_dealer() As String
            Get
                Return Me.protection_dealerField
            End Get
            Set
                Me.protection_dealerField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsLandatorDetails
        
        ''' <summary>
        ''' Generation and Typ start with a capital letter, so their XML elements are Generation and
        ''' Typ, while clsHistory uses lower-case typ. XML names are case-sensitive even though
        ''' Visual Basic identifiers are not, so renaming a property to change its case changes the
        ''' element it matches. A missing Generation element reads as 0.
        ''' </summary>
        Private generationField As Integer
        
        ''' <summary>
        ''' Free text, not checked against any list, and stored as received.
        ''' </summary>
        Private typField As String
        
        ''' <summary>
        ''' XmlSerializer accepts only the element text true, false, 1 or 0 here. Other text such as
        ''' True with a capital letter makes deserialization fail rather than yielding False.
        ''' </summary>
        Private lightField As Boolean
        
        Private colorField As String
        
        ''' <summary>
        ''' c_note and note are two independent text fields. The class neither merges them nor
        ''' prefers one over the other.
        ''' </summary>
        Private c_noteField As String
        
        Private noteField As String
        
        ''' <summary>
        ''' Same element name and String type as c_id in clsLandatorListItem, so a value read from
        ''' one can be assigned to the other without conversion.
        ''' </summary>
        Private c_idField As String
        
        ''' <summary>
        ''' ship_date is a String in this class, although clsLandatorListItem declares a property of
        ''' the same name as Date. Values from this class need parsing before any date comparison,
        ''' and a parse can fail on text the service sends.
        ''' </summary>
        Private ship_dateField As String
        
        '''<remarks/>
        Public Property Generation() As Integer
            Get
                Return Me.generationField
            End Get
            Set
                Me.generationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Typ() As String
            Get
                Return Me.typField
            End Get
            Set
                Me.typField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property light() As Boolean
            Get
                Return Me.lightField
            End Get
            Set
                Me.lightField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property color() As String
            Get
                Return Me.colorField
            End Get
            Set
                Me.colorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property c_note() As String
            Get
                Return Me.c_noteField
            End Get
            Set
                Me.c_noteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property c_id() As String
            Get
                Return Me.c_idField
            End Get
            Set
                Me.c_idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ship_date() As String
            Get
                Return Me.ship_dateField
            End Get
            Set
                Me.ship_dateField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsHistory
        
        ''' <summary>
        ''' One entry of a history list, as returned through
        ''' GetHistoryListCompletedEventArgs.hist_list. h_date is a real Date, unlike ship_date in
        ''' clsLandatorDetails, so entries can be ordered without parsing. A missing element yields
        ''' Date.MinValue and sorts first.
        ''' </summary>
        Private h_dateField As Date
        
        ''' <summary>
        ''' Lower-case typ, the element name that differs from Typ in clsLandatorDetails. typ_desc
        ''' travels beside it as separate text, and nothing here keeps the two consistent.
        ''' </summary>
        Private typField As String
        
        Private typ_descField As String
        
        ''' <summary>
        ''' Text as received; Nothing for an absent element and an empty string for an empty one.
        ''' </summary>
        Private noteField As String
        
        '''<remarks/>
        Public Property h_date() As Date
            Get
                Return Me.h_dateField
            End Get
            Set
                Me.h_dateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property typ() As String
            Get
                Return Me.typField
            End Get
            Set
                Me.typField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property typ_desc() As String
            Get
                Return Me.typ_descField
            End Get
            Set
                Me.typ_descField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsSalesItem
        
        ''' <summary>
        ''' One sale line, as delivered through GetCustomerSalesListCompletedEventArgs.sales_list.
        ''' s_date is a Date and sn an Integer, the same as sn in clsLandatorListItem, so the two
        ''' can be matched on sn without conversion.
        ''' </summary>
        Private s_dateField As Date
        
        Private snField As Integer
        
        Private descField As String
        
        ''' <summary>
        ''' Text, like the prices in clsLandatorPrices. A total over a sales list requires parsing
        ''' each entry, and Nothing or an empty string must be handled before that parse.
        ''' </summary>
        Private priceField As String
        
        '''<remarks/>
        Public Property s_date() As Date
            Get
                Return Me.s_dateField
            End Get
            Set
                Me.s_dateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sn() As Integer
            Get
                Return Me.snField
            End Get
            Set
                Me.snField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property desc() As String
            Get
                Return Me.descField
            End Get
            Set
                Me.descField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property price() As String
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsDistributor
        
        ''' <summary>
        ''' One entry of GetDistributorListCompletedEventArgs.dist_list. Every field except name and
        ''' login_name is an Integer, so a missing element reads as 0 rather than being flagged.
        ''' </summary>
        Private idField As Integer
        
        Private nameField As String
        
        ''' <summary>
        ''' Text as received, with no trimming or case folding, so a comparison against typed input
        ''' sees the exact stored string.
        ''' </summary>
        Private login_nameField As String
        
        ''' <summary>
        ''' The property is C_ID in capitals while the backing field is c_IDField. The element name
        ''' on the wire is therefore C_ID, unlike the c_id String elements in clsLandatorListItem
        ''' and clsLandatorDetails, and here the type is Integer.
        ''' </summary>
        Private c_IDField As Integer
        
        ''' <summary>
        ''' Integer, so XML text with a fraction cannot be stored. Deserialization fails instead of
        ''' rounding it, for example on 19.5.
        ''' </summary>
        Private taxField As Integer
        
        '''<remarks/>
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property login_name() As String
            Get
                Return Me.login_nameField
            End Get
            Set
                Me.login_nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property C_ID() As Integer
            Get
                Return Me.c_IDField
            End Get
            Set
                Me.c_IDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tax() As Integer
            Get
                Return Me.taxField
            End Get
            Set
                Me.taxField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLanguageListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw outcome array of the finished call. Result reads slot 0 and lngList reads slot 1, so
        ''' whoever builds the array must place values in that order. A shorter array raises
        ''' IndexOutOfRangeException, and a slot of another type raises InvalidCastException, on
        ''' access.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates instances. The base constructor stores the
        ''' exception, the cancelled flag and userState, which AsyncCompletedEventArgs exposes as
        ''' Error, Cancelled and UserState. The array is kept by reference, not copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws before the array is touched. When Error is set it throws
                ' TargetInvocationException with Error as the inner exception, and when Cancelled
                ' is True it throws InvalidOperationException. Test Error and Cancelled first if
                ' an exception is not wanted.
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to Boolean gives False, so a null slot reads as a False result
                ' rather than an error.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property lngList() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' A cast, not a conversion: the slot must hold a String() or Nothing, and Nothing
                ' is returned as Nothing. An empty list and a missing list therefore reach the
                ' caller as different values.
                Return CType(Me.results(1),String())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetBookListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the language list: slot 0 holds the Boolean Result and slot 1 holds the
        ''' item array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property book_list() As clsBookItem()
            Get
                Me.RaiseExceptionIfNecessary
                ' The entries are clsBookItem instances, a class that declares no members, so the
                ' length of this array is the only information the property yields.
                Return CType(Me.results(1),clsBookItem())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewTipIDsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only slot 0 is read. CType of Nothing to String gives Nothing, so a missing return value
        ''' reaches the caller as Nothing rather than an empty string.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewTipIDsV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same shape as GetNewTipIDsCompletedEventArgs, but the two are unrelated types, so a
        ''' handler taking one cannot receive the other.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTipTextCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single String slot, read like the tip ID results; Nothing passes through unchanged.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTipTextV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as GetTipTextCompletedEventArgs, with one String in slot 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSNrSuggestionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The value property is named Suggested_SNr, not Result, so code that reads Result on the
        ''' other argument types needs a different member here.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Suggested_SNr() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to Integer gives 0, so a null slot looks like a suggested value
                ' of 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TestNewSNrCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The Boolean here is exposed as testresult rather than Result. A null slot reads as
        ''' False, the same as a negative test.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property testresult() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertNewDeviceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Exposes only slot 0. Entries past it, if present, are never read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check4LngUpdateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: Result in 0, lng_id in 1 and errormsg in 2. Each getter runs
        ''' RaiseExceptionIfNecessary again, so after a failure, reading all three throws on the
        ''' first property accessed.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property lng_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A null slot gives lng_id 0, indistinguishable from a real 0.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errormsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' This text is data in slot 2, separate from the base Error property. A call can
                ' complete without Error and still carry text here, because
                ' RaiseExceptionIfNecessary does not look at it.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check4LngUpdateV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same three-slot layout as Check4LngUpdateCompletedEventArgs, read with the same indexes
        ''' and the same exception rules.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property lng_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errormsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLngFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Here Result is a String rather than the Boolean of the update check, but lng_id and
        ''' errormsg keep slots 1 and 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A large or empty text result is returned as is. Nothing in slot 0 yields
                ' Nothing, not an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property lng_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errormsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLngFileV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same slots and types as GetLngFileCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property lng_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errormsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check4UpdateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single String slot. A null slot yields Nothing.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTimeLimitCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Result is a Boolean in slot 0, strDate text in slot 1 and isDemo a Boolean in slot 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property strDate() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' strDate stays text. Turning it into a Date needs a parse whose outcome depends
                ' on the format in the text and the culture used, and Nothing must be handled
                ' first.
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property isDemo() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A null slot reads as False, the same as an explicit False.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTimeLimit2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same slots as GetTimeLimitCompletedEventArgs, except that slot 0 is an Integer.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A null slot reads as 0. In a calling file with Option Strict Off, If e.Result
                ' Then still compiles and treats 0 as False and any other number as True, so 2
                ' counts as True.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property strDate() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property isDemo() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateDistributorLoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Boolean only. A failed call throws on access, while a False answer comes back as a
        ''' value, so the two surface differently.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateLicenceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean in slot 0. Reading Result after a cancelled call throws
        ''' InvalidOperationException.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertHistoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean in slot 0, under the same exception rules as every other Result here.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDistributorListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 1 must hold a clsDistributor() itself. An Object() holding clsDistributor items
        ''' would fail the cast even though each item has the right type.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dist_list() As clsDistributor()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),clsDistributor())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCustomerSalesListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Result and sales_list are independent slots. Nothing here ensures that the list is
        ''' non-empty, or non-null, when Result is True.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property sales_list() As clsSalesItem()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),clsSalesItem())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CompleteBuyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean in slot 0. A null slot reads as False.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetHistoryListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' As with the sales list, hist_list can be Nothing or empty whatever Result says, so test
        ''' it before iterating.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property hist_list() As clsHistory()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),clsHistory())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetBundleActionListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' action_list is an Integer(), and the cast needs an Integer array in slot 1. A Long() or
        ''' Object() there throws InvalidCastException.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property action_list() As Integer()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Integer())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExcatScanLicenceCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' count in slot 1 reads as 0 when the slot is null, the same as a real count of 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property count() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.devicedb.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsBookItem
    End Class
End Namespace
