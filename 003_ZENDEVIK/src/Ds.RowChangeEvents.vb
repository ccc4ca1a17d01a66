' Declares, inside the DataSet subclass Ds, the handler delegates and EventArgs subclasses used
' for row-change notifications, so a subscriber gets a typed row and not a bare object. Each
' event-argument class pairs a row with a System.Data.DataRowAction. Its constructor is the only
' place that pair is set, and afterwards it can only be read through read-only properties. Each
' delegate fixes the handler shape as (sender As Object, e As the matching argument class), so
' e.Row needs no cast while sender does. None of these types shares state with another or with Ds,
' and the only order the code needs is construction before reading.
Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Handler shape for Aux_for_Emails652 notifications: e arrives already typed, so e.Row needs
    ''' no cast, but sender is Object and must be cast by any handler that needs the source.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub Aux_for_Emails652RowChangeEventHandler(ByVal sender As Object, ByVal e As Aux_for_Emails652RowChangeEvent)
    
    ''' <summary>
    ''' A separate type from the Aux_for_Emails652 delegate above: the argument types differ, so
    ''' instances of the two delegate types cannot be assigned to one another.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub Aux_for_EmailsRowChangeEventHandler(ByVal sender As Object, ByVal e As Aux_for_EmailsRowChangeEvent)
    
    ''' <summary>
    ''' Under Visual Basic relaxed delegate conversion, AddressOf can attach a method declared as
    ''' (Object, EventArgs) here, because BANK_ACCOUNTRowChangeEvent widens to EventArgs; such a
    ''' method then has no typed access to Row.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub BANK_ACCOUNTRowChangeEventHandler(ByVal sender As Object, ByVal e As BANK_ACCOUNTRowChangeEvent)
    
    ''' <summary>
    ''' Parameter order is fixed as sender first, then the CUSTOMER argument object; a method with
    ''' the two swapped does not match this delegate.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub CUSTOMERRowChangeEventHandler(ByVal sender As Object, ByVal e As CUSTOMERRowChangeEvent)
    
    ''' <summary>
    ''' When several handlers are combined into one instance of this type, they run in
    ''' invocation-list order and each receives the same sender and argument objects.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub CUSTOMER_ORDERSRowChangeEventHandler(ByVal sender As Object, ByVal e As CUSTOMER_ORDERSRowChangeEvent)
    
    ''' <summary>
    ''' Declared as a Sub, so no handler can return a value to whoever raises the event; the
    ''' delegate offers no result path.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub CUSTOMER_SUMMARYRowChangeEventHandler(ByVal sender As Object, ByVal e As CUSTOMER_SUMMARYRowChangeEvent)
    
    ''' <summary>
    ''' If one handler in a multicast invocation throws, the handlers after it are not called and
    ''' the exception propagates to the code that invoked the delegate.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub CUST_ORDER_FOR_REFERRowChangeEventHandler(ByVal sender As Object, ByVal e As CUST_ORDER_FOR_REFERRowChangeEvent)
    
    ''' <summary>
    ''' Both parameters are ByVal, so a handler that reassigns e or sender changes only its own
    ''' local copy of the reference; later handlers still get the original objects.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub CUST_STATEMENTRowChangeEventHandler(ByVal sender As Object, ByVal e As CUST_STATEMENTRowChangeEvent)
    
    ''' <summary>
    ''' The second parameter is exactly the DUNNING_LETTERSRowChangeEvent class below, so the Action
    ''' a handler reads is the one that class's constructor stored.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub DUNNING_LETTERSRowChangeEventHandler(ByVal sender As Object, ByVal e As DUNNING_LETTERSRowChangeEvent)
    
    ''' <summary>
    ''' Distinct from the PACKLISTS_FOR_REFER delegate that follows despite the shared prefix; each
    ''' takes its own argument class, and handlers are not interchangeable between them.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub PACKLISTSRowChangeEventHandler(ByVal sender As Object, ByVal e As PACKLISTSRowChangeEvent)
    
    ''' <summary>
    ''' Public and nested, so code outside Ds refers to it as
    ''' Ds.PACKLISTS_FOR_REFERRowChangeEventHandler.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub PACKLISTS_FOR_REFERRowChangeEventHandler(ByVal sender As Object, ByVal e As PACKLISTS_FOR_REFERRowChangeEvent)
    
    ''' <summary>
    ''' Invoking a variable of this type that holds Nothing throws NullReferenceException, whereas
    ''' RaiseEvent on an event declared with this type does nothing when no handler is attached.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub PAYMENTSRowChangeEventHandler(ByVal sender As Object, ByVal e As PAYMENTSRowChangeEvent)
    
    ''' <summary>
    ''' Same (Object, argument) shape as its neighbours; only the typed second parameter separates
    ''' it from the PACKLISTS delegate.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub PICKLISTSRowChangeEventHandler(ByVal sender As Object, ByVal e As PICKLISTSRowChangeEvent)
    
    ''' <summary>
    ''' Delegate.Combine on two instances of this type gives one that calls both in order;
    ''' Delegate.Remove drops the last matching occurrence from the list.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub PURCHASE_ORDERSRowChangeEventHandler(ByVal sender As Object, ByVal e As PURCHASE_ORDERSRowChangeEvent)
    
    ''' <summary>
    ''' A lambda such as Sub(s, e) can be assigned to this type, with e inferred as
    ''' QUOTERowChangeEvent and s as Object.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub QUOTERowChangeEventHandler(ByVal sender As Object, ByVal e As QUOTERowChangeEvent)
    
    ''' <summary>
    ''' Separate from the two RECEIVABLE_aux delegates that follow; a RECEIVABLE handler receives
    ''' only RECEIVABLERowChangeEvent.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub RECEIVABLERowChangeEventHandler(ByVal sender As Object, ByVal e As RECEIVABLERowChangeEvent)
    
    ''' <summary>
    ''' The _aux suffix is part of the type name as it stands; delegate matching treats it as
    ''' unrelated to the plain RECEIVABLE handler above.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub RECEIVABLE_auxRowChangeEventHandler(ByVal sender As Object, ByVal e As RECEIVABLE_auxRowChangeEvent)
    
    ''' <summary>
    ''' Unrelated to RECEIVABLE_auxRowChangeEventHandler as far as delegate matching goes, even
    ''' though its name extends that one.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub RECEIVABLE_aux_update_printedRowChangeEventHandler(ByVal sender As Object, ByVal e As RECEIVABLE_aux_update_printedRowChangeEvent)
    
    ''' <summary>
    ''' A handler of this type reaches the row only through e.Row; the delegate itself carries no
    ''' row or action.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub RMARowChangeEventHandler(ByVal sender As Object, ByVal e As RMARowChangeEvent)
    
    ''' <summary>
    ''' Separate from the VENDOR_SUMMARY delegate below; a VENDOR handler does not accept that
    ''' argument type.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub VENDORRowChangeEventHandler(ByVal sender As Object, ByVal e As VENDORRowChangeEvent)
    
    ''' <summary>
    ''' Last of the handler delegates; each event class below pairs with one of them by name, for
    ''' example VENDOR_SUMMARYRowChangeEvent with this one.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub VENDOR_SUMMARYRowChangeEventHandler(ByVal sender As Object, ByVal e As VENDOR_SUMMARYRowChangeEvent)
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class Aux_for_Emails652RowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Written only by the constructor: the class is not partial and no other member assigns
        ''' it, so Row always returns exactly what was passed, Nothing included.
        ''' </summary>
        Private eventRow As Aux_for_Emails652Row
        
        ''' <summary>
        ''' Stored unchecked. DataRowAction is a flags enum (Delete = 1, Change = 2, Add = 16), so a
        ''' combined value such as Delete Or Change = 3 is kept and returned as given.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' No argument is validated: a Nothing row or DataRowAction.Nothing (0) is stored, and Row
        ''' and Action later return it without error.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As Aux_for_Emails652Row, ByVal action As Global.System.Data.DataRowAction)
            ' The EventArgs base constructor runs before the fields are set; the base holds no row
            ' data, so the two fields below are the object's whole state.
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' Read-only, so no handler can replace the row reference that other handlers given the
        ''' same argument object will read.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As Aux_for_Emails652Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' To test one flag, use (Action And DataRowAction.Change) &lt;&gt; 0; a plain = comparison
        ''' fails for combined values such as 3, where 3 And 2 = 2.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class PACKLISTS_FOR_REFERRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Typed as PACKLISTS_FOR_REFERRow, which is why handlers can use e.Row without a cast.
        ''' </summary>
        Private eventRow As PACKLISTS_FOR_REFERRow
        
        ''' <summary>
        ''' Holds DataRowAction.Nothing (0) by default until the constructor body runs, and the
        ''' constructor always overwrites it.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Declaring this constructor removes the implicit parameterless one, so every instance has
        ''' to be built with an explicit row and action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As PACKLISTS_FOR_REFERRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' The two assignments can run in either order: neither field depends on the other, and
            ' nothing reads them before the constructor returns.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As PACKLISTS_FOR_REFERRow
            Get
                ' Returns the field without recomputing it, so repeated reads on one instance give
                ' the same reference.
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' DebuggerNonUserCode makes the debugger step over this getter when only user code is
        ''' being debugged.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class BANK_ACCOUNTRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Holds the BANK_ACCOUNTRow given to the constructor; Nothing is accepted, so a handler
        ''' that dereferences Row has to check for it first.
        ''' </summary>
        Private eventRow As BANK_ACCOUNTRow
        
        ''' <summary>
        ''' For an action built as DataRowAction.Add Or DataRowAction.Commit, 16 + 8 = 24, this
        ''' field holds 24 and Action returns 24.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Public, so any code, not only Ds, can create these argument objects with any row and
        ''' action it chooses.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As BANK_ACCOUNTRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As BANK_ACCOUNTRow
            Get
                ' Has no side effects: reading Row changes neither this object nor its stored
                ' fields.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Reports only what the constructor was told; the value is not read from the row,
                ' so nothing here ties it to the row's own state.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class CUST_ORDER_FOR_REFERRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Private, so handlers reach the row only through the Row property.
        ''' </summary>
        Private eventRow As CUST_ORDER_FOR_REFERRow
        
        ''' <summary>
        ''' The class is not NotInheritable, so a subclass could shadow the properties, but it
        ''' cannot write this Private field.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Stores its arguments exactly as received; two calls create two independent objects, each
        ''' holding its own row and action pair.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As CUST_ORDER_FOR_REFERRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As CUST_ORDER_FOR_REFERRow
            Get
                ' Getter only, so an assignment such as e.Row = something inside a handler does
                ' not compile.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Returns 0 (DataRowAction.Nothing) when the creator passed that value; no default
                ' is substituted.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class RECEIVABLERowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Takes only RECEIVABLERow, unlike the separate RECEIVABLE_aux handler types declared
        ''' above.
        ''' </summary>
        Private eventRow As RECEIVABLERow
        
        ''' <summary>
        ''' Paired with eventRow for the object's whole lifetime, since neither field has another
        ''' writer after construction.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' With Delete passed as action, Action later returns 1 whatever the supplied row reports;
        ''' the class never consults the row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As RECEIVABLERow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' The row goes into the field unchanged, with no null check and no conversion.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As RECEIVABLERow
            Get
                ' ToString is not overridden here, so printing this argument object shows its type
                ' name, not the row's contents.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Equals is not overridden either: two instances holding the same row and action
                ' compare unequal, because equality is by reference.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class PACKLISTSRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Typed as PACKLISTSRow, which is distinct from PACKLISTS_FOR_REFERRow; a handler for one
        ''' cannot read the other's row type through Row.
        ''' </summary>
        Private eventRow As PACKLISTSRow
        
        ''' <summary>
        ''' ChangeOriginal (32) and ChangeCurrentAndOriginal (64) are also valid flags and are
        ''' stored like any other value.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Nothing runs beyond storing the two values, so construction cannot fail.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As PACKLISTSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Until this line runs, eventRow is Nothing; it is set before any outside code can see
            ' the object.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As PACKLISTSRow
            Get
                ' The value returned is fixed at construction, so handlers called at different
                ' times on the same object all see the same row.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Returns a value type, so changing the returned copy does not affect the stored
                ' field.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class PURCHASE_ORDERSRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Accessible only inside this class; Row is the public view of it.
        ''' </summary>
        Private eventRow As PURCHASE_ORDERSRow
        
        ''' <summary>
        ''' Rollback is 4 and Commit is 8; a Rollback Or Commit value of 12 is kept unchanged if it
        ''' is passed in.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Parameters are ByVal, so the constructor cannot alter the caller's variables; it only
        ''' copies the passed values into the fields.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As PURCHASE_ORDERSRow, ByVal action As Global.System.Data.DataRowAction)
            ' Chains to EventArgs explicitly; removing this line would still call the
            ' parameterless base constructor implicitly, because EventArgs has one.
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As PURCHASE_ORDERSRow
            Get
                ' No locking or lazy work is done here; the getter simply returns the field.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' If Action is checked with Select Case, a combined value such as 3 matches
                ' neither Case DataRowAction.Delete nor Case DataRowAction.Change.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class VENDORRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Set once, in the constructor; the class exposes no method that resets it.
        ''' </summary>
        Private eventRow As VENDORRow
        
        ''' <summary>
        ''' Any Integer cast to DataRowAction is stored without a check, including values outside
        ''' the defined flags.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' The only constructor, so every VENDOR argument object states its row and action at
        ''' creation.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As VENDORRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Stores the row before the action; the order is not significant, because the fields
            ' are independent.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As VENDORRow
            Get
                ' Returns VENDORRow and not a general base type, so VENDOR-specific members can be
                ' used on it without a cast.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' DebuggerNonUserCode on this getter means stepping into e.Action under Just My
                ' Code goes straight past it.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class CUSTOMERRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' The CUSTOMER row carried by this object; Nothing when the creator supplied Nothing.
        ''' </summary>
        Private eventRow As CUSTOMERRow
        
        ''' <summary>
        ''' Default value 0 (DataRowAction.Nothing) is never visible, because the constructor
        ''' assigns it before returning.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Accepts the row and action in this order; the types do not match the other way round, so
        ''' a swapped call does not bind to this constructor.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As CUSTOMERRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As CUSTOMERRow
            Get
                ' Read-only access to the stored row; the reference itself cannot be replaced
                ' through this property.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Unchanged from construction, so handlers can branch on it, for example (Action
                ' And DataRowAction.Add) <> 0 for additions.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class CUSTOMER_ORDERSRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Holds a CUSTOMER_ORDERSRow, which is a separate type from CUSTOMERRow; the two argument
        ''' classes do not mix.
        ''' </summary>
        Private eventRow As CUSTOMER_ORDERSRow
        
        ''' <summary>
        ''' Add Or Change gives 16 + 2 = 18, which would be stored and returned as 18.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Public constructor, so any caller can create an instance, and no check links the row to
        ''' the action given.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As CUSTOMER_ORDERSRow, ByVal action As Global.System.Data.DataRowAction)
            ' The EventArgs base contributes no settable state, so everything a handler can read
            ' comes from the two fields below.
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As CUSTOMER_ORDERSRow
            Get
                ' Returns the same reference on every call, with nothing cached or computed.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Gives handlers the action exactly as it was passed, with no translation.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class QUOTERowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Private field read only by Row; there is no other access path.
        ''' </summary>
        Private eventRow As QUOTERow
        
        ''' <summary>
        ''' Holds a flags value: Delete Or Rollback is 1 + 4 = 5, and (5 And DataRowAction.Delete)
        ''' &lt;&gt; 0 is True.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' No overloads exist, so a QUOTE argument object always needs both a row and an action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As QUOTERow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Assigns the row unconditionally; a Nothing row is not replaced with any default.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As QUOTERow
            Get
                ' A handler must test Row for Nothing itself, because the constructor lets Nothing
                ' through.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Value semantics: the enum is returned by value and the stored field stays
                ' unchanged.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class CUST_STATEMENTRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Typed as CUST_STATEMENTRow; handlers get it through Row with no cast.
        ''' </summary>
        Private eventRow As CUST_STATEMENTRow
        
        ''' <summary>
        ''' Kept separate from the row so that the action stays the constructor's value, not
        ''' anything derived from the row.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Builds a complete argument object in a single call; no separate initialisation step is
        ''' needed before Row and Action can be read.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As CUST_STATEMENTRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Stores the reference it was given, with no check against the action that follows.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As CUST_STATEMENTRow
            Get
                ' Never throws: it only reads a field.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' A combined value such as Change Or Commit (2 + 8 = 10) is returned as 10, so
                ' equality tests against a single flag fail.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class PAYMENTSRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' The PAYMENTS row for this notification, fixed from construction on.
        ''' </summary>
        Private eventRow As PAYMENTSRow
        
        ''' <summary>
        ''' Default-initialised to Nothing (0) until the constructor body assigns the passed action.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Stores both arguments with no validation, so an out-of-range DataRowAction is accepted
        ''' as well.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As PAYMENTSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Once these two assignments have run, the object's state does not change again.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As PAYMENTSRow
            Get
                ' Property rather than public field, so the row can be read but not written from
                ' outside.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Repeated reads give the same value, because nothing writes the field after
                ' construction.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class VENDOR_SUMMARYRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Holds a VENDOR_SUMMARYRow, a different type from VENDORRow, so VENDOR handlers cannot
        ''' take this argument.
        ''' </summary>
        Private eventRow As VENDOR_SUMMARYRow
        
        ''' <summary>
        ''' ChangeCurrentAndOriginal is 64; passing it stores 64, and (Action And
        ''' DataRowAction.Change) then evaluates to 0.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' The argument pair is fixed here; the type has no method that updates either value later.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As VENDOR_SUMMARYRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Field assignment follows the base constructor, so it is never overwritten by base
            ' initialisation.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As VENDOR_SUMMARYRow
            Get
                ' Getter only; e.Row = value inside a handler does not compile.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Returns exactly the stored flags value, whether it is single or combined.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class CUSTOMER_SUMMARYRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Set in the constructor and read only through Row; CUSTOMER_SUMMARYRow is separate from
        ''' CUSTOMERRow.
        ''' </summary>
        Private eventRow As CUSTOMER_SUMMARYRow
        
        ''' <summary>
        ''' Stored without any check, so DataRowAction.Nothing (0) is a valid, reportable value.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Each call yields a new, independent argument object; instances do not share fields.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As CUSTOMER_SUMMARYRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Copies the incoming reference into the private field; the constructor does nothing
            ' else with the row.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As CUSTOMER_SUMMARYRow
            Get
                ' Side-effect free; reading it does not change this object.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' For Commit (8), (Action And DataRowAction.Commit) <> 0 is True and (Action And
                ' DataRowAction.Add) <> 0 is False.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class RMARowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Holds an RMARow; Nothing is accepted, so handlers must check before using it.
        ''' </summary>
        Private eventRow As RMARow
        
        ''' <summary>
        ''' Independent of the row: the class never derives the action from the row's own data.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Required row and action; there is no parameterless construction path.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As RMARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' No validation sits between the parameter and the field.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As RMARow
            Get
                ' Returns the constructor's row unchanged on every read.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Only the Get accessor exists, so handlers cannot change the reported action.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class DUNNING_LETTERSRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' DUNNING_LETTERS row kept for handlers, written once at construction.
        ''' </summary>
        Private eventRow As DUNNING_LETTERSRow
        
        ''' <summary>
        ''' Delete (1) stored here means Action returns 1; the class does not check whether the row
        ''' matches that action.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Public, so code outside Ds may create these argument objects directly.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As DUNNING_LETTERSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' The reference is stored as is; a Nothing row passes straight through.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As DUNNING_LETTERSRow
            Get
                ' Strongly typed as DUNNING_LETTERSRow, so handlers can use row-specific members
                ' without a cast.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Returns the stored value with no mapping; combined flags such as 3 must be
                ' tested with And.
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class PICKLISTSRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Typed as PICKLISTSRow, distinct from PACKLISTSRow, so the two argument classes are not
        ''' interchangeable.
        ''' </summary>
        Private eventRow As PICKLISTSRow
        
        ''' <summary>
        ''' Like every field in these classes, set once and read through a read-only property.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Stores row and action as given, so validation, if any, is the caller's responsibility.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As PICKLISTSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' These two assignments are the constructor's only work after the base call.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As PICKLISTSRow
            Get
                ' Returns the same row reference for the life of the object.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Returns the stored action; for Add Or Commit it returns 24, which (24 And
                ' DataRowAction.Add) <> 0 correctly detects.
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
