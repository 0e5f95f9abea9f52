' Holds the client-side types for an XML web service: plain data classes that the XML serializer
' fills from response elements, and one completion-argument class per asynchronous operation. When
' a call finishes, its decoded outputs arrive as an Object array; the matching CompletedEventArgs
' keeps that array and exposes each slot as a typed property, with the return value at index 0 and
' any output parameters after it in order. Every typed property checks for an error or
' cancellation before reading its slot. The data classes reach callers only through these
' properties, for example clsLandatorPrices through
' GetDistributorPricesCompletedEventArgs.landator_prices.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LandatorDBService
    
    ''' <summary>
    ''' The XmlType attribute ties this class to the service's XML namespace, and the serializer
    ''' matches child elements to the public property names below. Renaming a property therefore
    ''' silently stops that value from being filled. All eleven values are typed String, including
    ''' every retail and dealer price, so no numeric parsing or validation happens during
    ''' deserialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dbservice.example/LandatorDBService")>  _
    Public Class clsLandatorPrices
        
        ''' <summary>
        ''' Starts as Nothing and changes only through the property setter. If the response omits
        ''' the element, it stays Nothing rather than becoming zero, so callers must handle Nothing
        ''' before parsing.
        ''' </summary>
        Private landator_retailField As String
        
        ''' <summary>
        ''' Each product in this class has a retail field and a matching dealer field. Code that
        ''' shows one price usually reads its partner by the parallel name.
        ''' </summary>
        Private autoscan_retailField As String
        
        Private presenter_retailField As String
        
        Private landator2sceyeX_retailField As String
        
        Private landator_dealerField As String
        
        Private autoscan_dealerField As String
        
        Private presenter_dealerField As String
        
        ''' <summary>
        ''' Same retail/dealer pairing as above, ending the four product pairs that come before the
        ''' protection pair.
        ''' </summary>
        Private landator2sceyeX_dealerField As String
        
        ''' <summary>
        ''' Unlike its neighbours, this value has no _retail or _dealer partner; it is a single
        ''' string.
        ''' </summary>
        Private landatorRField As String
        
        ''' <summary>
        ''' The protection values form the fifth retail/dealer pair and are also text, with the same
        ''' Nothing-on-absent rule.
        ''' </summary>
        Private protection_retailField As String
        
        Private protection_dealerField As String
        
        '''<remarks/>
        Public Property landator_retail() As String
            Get
                ' Returns the stored text exactly as received. Formatting such as decimal
                ' separators or currency symbols is whatever the service sent.
                Return Me.landator_retailField
            End Get
            Set
                ' Stores the value with no trimming or format check, so an empty string from the
                ' response is kept as empty, distinct from Nothing.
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
    
    ''' <summary>
    ''' Serialized in the same XML namespace as the other data classes. It mixes value types
    ''' (Generation, light) with strings. A missing element leaves a value-type property at 0 or
    ''' False, which looks the same as a real 0 or False, while a missing string stays Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dbservice.example/LandatorDBService")>  _
    Public Class clsLandatorDetails
        
        ''' <summary>
        ''' An Integer defaulting to 0. A response without this element cannot be told apart from
        ''' generation 0.
        ''' </summary>
        Private generationField As Integer
        
        Private typField As String
        
        ''' <summary>
        ''' A Boolean defaulting to False; the same absent-versus-False ambiguity applies.
        ''' </summary>
        Private lightField As Boolean
        
        Private colorField As String
        
        Private c_noteField As String
        
        Private noteField As String
        
        ''' <summary>
        ''' Kept as a String. clsDistributor carries a similarly named value as Integer, so matching
        ''' the two needs a conversion.
        ''' </summary>
        Private c_idField As String
        
        ''' <summary>
        ''' Held as text, while clsHistory and clsSalesItem use Date for their dates. No parsing
        ''' happens here, so any date format the service sends passes through unchanged and must be
        ''' parsed by the caller.
        ''' </summary>
        Private ship_dateField As String
        
        '''<remarks/>
        Public Property Generation() As Integer
            Get
                ' Returns 0 until the serializer or a caller sets it.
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
                ' Returns False when the element was absent or explicitly false.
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
    
    ''' <summary>
    ''' Describes one history entry; GetHistoryListCompletedEventArgs.hist_list returns an array of
    ''' these. Because h_date is a Date, the serializer parses it. A value that is not in XML
    ''' date-time format makes deserialization of the whole response fail instead of leaving just
    ''' this field empty.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dbservice.example/LandatorDBService")>  _
    Public Class clsHistory
        
        ''' <summary>
        ''' Date is a value type, so an entry without this element reads as Date.MinValue, not
        ''' Nothing.
        ''' </summary>
        Private h_dateField As Date
        
        ''' <summary>
        ''' Stored as text, not a number, so compare it with string equality.
        ''' </summary>
        Private typField As String
        
        Private typ_descField As String
        
        ''' <summary>
        ''' Free text passed through unchanged; may be Nothing when the element is absent.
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
    
    ''' <summary>
    ''' Describes one sale; an array of these comes from
    ''' GetCustomerSalesListCompletedEventArgs.sales_list. The date and serial number are parsed by
    ''' the serializer, but the price stays text like the prices in clsLandatorPrices.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dbservice.example/LandatorDBService")>  _
    Public Class clsSalesItem
        
        ''' <summary>
        ''' Parsed as an XML date-time. A missing element gives Date.MinValue.
        ''' </summary>
        Private s_dateField As Date
        
        ''' <summary>
        ''' An Integer, so a non-numeric or out-of-range value in the response makes deserialization
        ''' fail. A missing element gives 0.
        ''' </summary>
        Private snField As Integer
        
        Private descField As String
        
        ''' <summary>
        ''' Text, not a number. Totalling several sales means parsing each price, with
        ''' culture-dependent separators handled by the caller.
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
    
    ''' <summary>
    ''' One entry of the distributor list returned through
    ''' GetDistributorListCompletedEventArgs.dist_list. Every field except name is an Integer, so
    ''' absent elements read as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dbservice.example/LandatorDBService")>  _
    Public Class clsDistributor
        
        ''' <summary>
        ''' Defaults to 0, so a list entry missing its id cannot be told apart from id 0.
        ''' </summary>
        Private idField As Integer
        
        Private nameField As String
        
        ''' <summary>
        ''' The element name is C_ID in upper case, while clsLandatorDetails uses c_id. XML names
        ''' are case-sensitive, so normalising the case of either property breaks its binding.
        ''' </summary>
        Private c_IDField As Integer
        
        ''' <summary>
        ''' An Integer, so any fractional value in the response, such as 7.5, fails deserialization
        ''' rather than being rounded.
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
        Public Property C_ID() As Integer
            Get
                ' Returns an Integer, whereas c_id in clsLandatorDetails is a String. Comparing
                ' the two needs an explicit conversion, such as CStr(C_ID), on one side.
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
    
    ''' <summary>
    ''' Carries the outcome of the book-list operation: results(0) is a Boolean and results(1) an
    ''' array of clsBookItem.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetBookListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Keeps the array reference passed to the constructor without copying it. Slot order is
        ''' fixed: index 0 is the return value and higher indices are output parameters, which is
        ''' what the casts in the properties rely on.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these objects. A non-Nothing exception or
        ''' a True cancelled flag makes every property below throw instead of reading results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores Error, Cancelled and UserState, which
            ' RaiseExceptionIfNecessary checks and which a handler can read without triggering
            ' that check.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled. Handlers that test e.Error and
                ' e.Cancelled first avoid these exceptions.
                Me.RaiseExceptionIfNecessary
                ' CType unboxes the Boolean. If the slot holds Nothing, Visual Basic converts it
                ' to False, so a missing value reads the same as a False reply.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property book_list() As clsBookItem()
            Get
                ' The same guard runs again on every property read, so each output throws on its
                ' own after a failed call.
                Me.RaiseExceptionIfNecessary
                ' A reference cast, so a Nothing slot returns Nothing and callers must check
                ' before iterating. clsBookItem declares no properties, so each element carries no
                ' data and only the array length is informative.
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
        ''' Holds a single slot: index 0 is the String return value and no output parameters follow.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws after an error or cancellation, as in every CompletedEventArgs here.
                Me.RaiseExceptionIfNecessary
                ' Converting Nothing to String yields Nothing without an exception, so an empty
                ' reply arrives as Nothing rather than as an empty string.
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
        ''' Same one-slot String layout as GetNewTipIDsCompletedEventArgs. It is a separate class so
        ''' each operation's handler receives its own argument type.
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
                ' Reads index 0; a slot of another type throws InvalidCastException here rather
                ' than at construction.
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
        ''' One String slot at index 0, with the same handling as the tip-ID classes above.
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
                ' Nothing in the slot comes back as Nothing.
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
        ''' Same layout as GetTipTextCompletedEventArgs; handlers written for one can be adapted to
        ''' the other by changing only the argument type.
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
        ''' The single return value at index 0 is exposed as Suggested_SNr instead of the usual
        ''' Result name.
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
                ' Unboxes an Integer. A Nothing slot becomes 0, so a suggestion of 0 cannot be
                ' told apart from a missing value.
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
        ''' The Boolean return value at index 0 is named testresult rather than Result.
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
                ' Nothing in the slot reads as False.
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
        ''' Holds only a Boolean return value at index 0, with no output parameters.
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
                ' As elsewhere, a Nothing slot becomes False after the error and cancellation
                ' check.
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
        ''' Three slots: Result (Boolean) at 0, lng_id (Integer) at 1 and errormsg (String) at 2.
        ''' For example, results {True, 7, Nothing} gives Result True, lng_id 7 and errormsg
        ''' Nothing.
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
                ' A Nothing slot converts to 0, so lng_id 0 may mean no value was returned.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errormsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 2 must stay last; adding an output before it would shift this cast onto
                ' the wrong slot.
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
        ''' Same three-slot layout and types as Check4LngUpdateCompletedEventArgs.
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
                ' Index 1 is the Integer output, read after the guard.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errormsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 2 is the String output; Nothing passes through unchanged.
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
        ''' Same slot positions as the Check4LngUpdate classes, but index 0 is a String instead of a
        ''' Boolean. Code written against one cannot test Result as a flag on the other.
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
                ' A Nothing slot gives Nothing here, whereas the Boolean Result of Check4LngUpdate
                ' would give False.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property lng_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Integer at index 1; Nothing converts to 0.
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
        ''' Mirrors GetLngFileCompletedEventArgs slot for slot: String, Integer, String.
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
                ' Reads the third slot, index 2, after the guard.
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
        ''' Holds only a String return value at index 0, unlike the Boolean-plus-outputs shape of
        ''' the Check4LngUpdate classes.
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
                ' Nothing in the slot is returned as Nothing.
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
        ''' Three slots: Boolean Result at 0, strDate as text at 1 and isDemo at 2. The date is not
        ''' parsed, so its format is whatever the service sends.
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
                ' Returns the date as an unparsed String; turning it into a Date is left to the
                ' caller.
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property isDemo() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot reads as False, the same as a non-demo reply.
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
        ''' Same slots as GetTimeLimitCompletedEventArgs except that Result is an Integer. Code
        ''' moving between the two must replace a True/False test with a numeric one, and a Nothing
        ''' slot gives 0 instead of False.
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
                ' Unboxes the Integer at index 0.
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
                ' Index 2 is a Boolean, just as in GetTimeLimitCompletedEventArgs.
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
        ''' Holds only a Boolean at index 0. A Nothing slot therefore reads as False, the same as an
        ''' explicit rejection.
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
        ''' Single Boolean slot; no other output is returned through this class.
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
        ''' Single Boolean slot at index 0.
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
                ' Nothing converts to False after the guard.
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
        ''' Result (Boolean) at 0 and an array of clsDistributor at 1.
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
                ' A reference cast, so Nothing in the slot returns Nothing rather than an empty
                ' array. Check it before looping.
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
        ''' Result at 0 and the array of clsSalesItem at 1.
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
                ' Returns the same array object on every read, because neither this class nor the
                ' constructor copies it. Changes to its elements are seen by all readers.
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
        ''' Holds only a Boolean at index 0.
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
        ''' Result at 0 and an array of clsHistory at 1.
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
                ' Nothing in the slot gives Nothing, so an absent list and a call that returned no
                ' entries may both need handling.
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
        ''' Result at 0 and an Integer array at 1.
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
                ' Casting to Integer() is a reference cast even though the elements are values, so
                ' Nothing stays Nothing instead of becoming an empty array.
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
        ''' Result at 0 and an Integer count at 1.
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
                ' Nothing in the slot becomes 0, so a count of 0 may also mean no value was
                ' returned.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLandatorDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Result at 0 and a single clsLandatorDetails object, not an array, at 1.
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
        Public ReadOnly Property landator_details() As clsLandatorDetails
            Get
                Me.RaiseExceptionIfNecessary
                ' May return Nothing. Reading Generation or light through a Nothing reference
                ' throws NullReferenceException.
                Return CType(Me.results(1),clsLandatorDetails)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateLandatorDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds only a Boolean at index 0; no details object is returned through this class.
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
    Public Class GetDistributorPricesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Result at 0 and one clsLandatorPrices object at 1, whose prices are all strings.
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
        Public ReadOnly Property landator_prices() As clsLandatorPrices
            Get
                Me.RaiseExceptionIfNecessary
                ' A reference cast; Nothing in the slot is returned as Nothing.
                Return CType(Me.results(1),clsLandatorPrices)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLandatorReadyPriceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Result at 0 and a single price as text at 1, kept as a String like the fields of
        ''' clsLandatorPrices.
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
                ' A Nothing slot reads as False, the same as an explicit False reply.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property ready_price() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the price text unparsed. Nothing in the slot yields Nothing, not "0".
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dbservice.example/LandatorDBService"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class clsBookItem
    End Class
End Namespace
