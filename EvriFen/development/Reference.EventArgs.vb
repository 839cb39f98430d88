' Defines, for each asynchronous web-service operation in the development namespace, a completion
' delegate and an event-args class that carries that operation's outcome. Each args class receives
' the raw reply as an object array together with any exception, the cancelled flag and the
' caller's user state. It passes the last three to AsyncCompletedEventArgs and keeps the array for
' itself. Reading Result first calls RaiseExceptionIfNecessary, so a failed or cancelled call
' throws instead of yielding a value. Only after that check passes does Result take element zero
' of the array and cast it to the operation's declared return type.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    ''' <summary>
    ''' Callback signature used when GetRatingItemisedDataAtLoad finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetRatingItemisedDataAtLoadCompletedEventHandler(ByVal sender As Object, ByVal e As GetRatingItemisedDataAtLoadCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetRatingItemisedDataAtLoadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array exactly as it was handed in. The reference is kept rather than
        ''' copied, so an element changed later by whoever owns the array shows up in Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build one. The three trailing arguments go to
        ''' the base class, which exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' In Visual Basic the base-constructor call must be the first statement of a
            ' constructor. It records the outcome that RaiseExceptionIfNecessary inspects later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only and computed on every read, with no cached value, so each access repeats the
        ''' outcome check and the cast.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' If Error is set, this throws a TargetInvocationException whose inner exception
                ' is Error. Otherwise, if the call was cancelled, it throws an
                ' InvalidOperationException. Because the error test comes first, an args object
                ' with both set reports the error.
                Me.RaiseExceptionIfNecessary
                ' Element zero carries the reply. A DataSet or Nothing passes through as the same
                ' reference, and any other object type raises InvalidCastException. An empty array
                ' raises IndexOutOfRangeException here, and a Nothing array a
                ' NullReferenceException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetRatingCategory finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetRatingCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As GetRatingCategoryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetRatingCategoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the other args classes: one reply slot at index zero, kept by reference.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Assigned after the base constructor has run, so by the time a handler sees this
            ' object both the outcome fields and the reply are set.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Keeping the guard ahead of the cast means a failed or cancelled call surfaces
                ' its own exception rather than whatever the cast of element zero would throw.
                Me.RaiseExceptionIfNecessary
                ' The DataSet comes back as the same instance, so tables a handler edits are the
                ' ones any later reader of this Result sees.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when DeleteRatingItemisedData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub DeleteRatingItemisedDataCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteRatingItemisedDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DeleteRatingItemisedDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply storage; this class reads only its first element.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState is passed through untouched, and the base class keeps it as UserState so a
        ''' handler can tell which of several overlapping calls finished.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Boolean is a value type, so unlike the DataSet and array results this one is never
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off the conversion follows the runtime Boolean rules. Nothing
                ' gives False, a boxed 0 gives False and a boxed 5 gives True. The string "True"
                ' gives True, while a string such as "yes" throws InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveItemisedRatingData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveItemisedRatingDataCompletedEventHandler(ByVal sender As Object, ByVal e As SaveItemisedRatingDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SaveItemisedRatingDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Kept until Result is read; nothing else in this class touches it.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the caller's array reference for the getter below.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A Nothing in element zero and an explicit False both read as False here, so the two
        ''' cannot be told apart through this property.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Once this returns normally, Error is Nothing and Cancelled is False, so the
                ' converted value is the only outcome left to examine.
                Me.RaiseExceptionIfNecessary
                ' Uses the same Boolean conversion as the delete reply; a boxed Boolean is simply
                ' unboxed.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetDataAtReportLoadScreen finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDataAtReportLoadScreenCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataAtReportLoadScreenCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDataAtReportLoadScreenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply slot; element zero is expected to be a DataSet or Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Parameter order is results, exception, cancelled, userState. Any code constructing these
        ''' args must keep that order, because the last three go straight to the base.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns Nothing when element zero is Nothing, so a handler needs to test for that before
        ''' reading Tables.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A handler that has already checked e.Error and e.Cancelled itself will find that
                ' this guard passes silently.
                Me.RaiseExceptionIfNecessary
                ' A cast only, with no copy: the handler receives the very DataSet object held in
                ' the array.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetRatingReport finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetRatingReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetRatingReportCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetRatingReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The field shares its name with the constructor parameter, and the Me. qualifier in the
        ''' constructor is what selects the field.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Without Me. this line would assign the parameter to itself and leave the field
            ' Nothing. Every later Result read would then throw NullReferenceException.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result twice performs two casts of the same element and returns the same DataSet
        ''' reference both times.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' When Cancelled is True and Error is Nothing, this throws
                ' InvalidOperationException and the cast below never runs.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetStates finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetStatesCompletedEventHandler(ByVal sender As Object, ByVal e As GetStatesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetStatesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array supplied at construction.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The exception argument is Nothing for a successful call; only a non-Nothing value makes
        ''' Result throw through the Error path.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as DataSet, so the handler gets typed access to Tables without casting. A reply of
        ''' another type fails inside this getter instead.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' The outcome check comes first, as in each getter here.
                Me.RaiseExceptionIfNecessary
                ' For example, if element zero holds a DataSet with two tables, that DataSet is
                ' returned with Tables.Count equal to 2. If element zero holds a String, this
                ' throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SetStates finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SetStatesCompletedEventHandler(ByVal sender As Object, ByVal e As SetStatesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SetStatesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array; its first element is handed out without conversion.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept so the getter can return it later; the base class holds no reply of its own.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Object, so the getter performs no conversion and the handler decides how to
        ''' interpret the reply.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' Even with nothing to convert, this check still decides whether the reply may be
                ' read at all.
                Me.RaiseExceptionIfNecessary
                ' Element zero is returned as is: Nothing stays Nothing and a boxed value stays
                ' boxed. Because there is no cast, this line cannot throw InvalidCastException.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SendForOCR finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SendForOCRCompletedEventHandler(ByVal sender As Object, ByVal e As SendForOCRCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SendForOCRCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the reply for the untyped Result below.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The Friend access level is the only limit on who can build these args; event handlers
        ''' receive them already filled in.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' An untyped Object result, unlike the Byte() and DataSet results elsewhere in this
        ''' namespace, which cast before returning.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' A failed call throws here, before element zero is touched.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off a caller may use late binding on this Object, so a
                ' misnamed member there fails only at run time.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when RecallWs finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub RecallWsCompletedEventHandler(ByVal sender As Object, ByVal e As RecallWsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class RecallWsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array whose first element should be a byte array or Nothing.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is stored as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The byte array is handed back by reference, so writing into it changes what later Result
        ''' reads return.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' This throws before the array is touched, so a handler that catches the exception
                ' here has not yet received any bytes.
                Me.RaiseExceptionIfNecessary
                ' Nothing yields Nothing, and a zero-length array yields a zero-length array. A
                ' String in element zero throws InvalidCastException, because there is no
                ' conversion from String to Byte().
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when RecallSave finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub RecallSaveCompletedEventHandler(ByVal sender As Object, ByVal e As RecallSaveCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class RecallSaveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply; only index zero is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The results array arrives already filled, and this constructor does not check its length
        ''' or contents.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns an Object with no conversion, like the other untyped results here.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' Each read of Result runs this check again, so a handler that reads Result twice
                ' on a failed call gets two separate exceptions.
                Me.RaiseExceptionIfNecessary
                ' For example, a boxed Integer 3 comes back as an Object holding 3, for the caller
                ' to convert.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when WSEditNewFormSave finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub WSEditNewFormSaveCompletedEventHandler(ByVal sender As Object, ByVal e As WSEditNewFormSaveCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class WSEditNewFormSaveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This class reads only index zero; any further elements stay unused.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Forwards the outcome to the base and keeps the reply array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' WSEditNewFormSave_1 types its Result as Byte(), but this one leaves the reply as Object.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' A cancellation raises InvalidOperationException here even when element zero
                ' holds a usable value.
                Me.RaiseExceptionIfNecessary
                ' Returns the stored reference, and Nothing passes through.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when WSAddNewFormSave_1 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub WSAddNewFormSave_1CompletedEventHandler(ByVal sender As Object, ByVal e As WSAddNewFormSave_1CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class WSAddNewFormSave_1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply storage for the byte-array result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Every args class in this namespace shares this four-argument signature, so all of them
        ''' are created the same way.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Byte(). Nothing is a possible value and is distinct from an empty array.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The Error is wrapped in a TargetInvocationException, so a handler catching the
                ' original exception type must look at InnerException.
                Me.RaiseExceptionIfNecessary
                ' A Byte() of length 10 comes back as that same 10-element array. An Integer()
                ' would throw InvalidCastException, because array element types must match.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when WSEditNewFormSave_1 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub WSEditNewFormSave_1CompletedEventHandler(ByVal sender As Object, ByVal e As WSEditNewFormSave_1CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class WSEditNewFormSave_1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array, shared with whoever built these args.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without copying.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Follows the same Byte() contract as the add variant above.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Error takes priority over Cancelled in this check.
                Me.RaiseExceptionIfNecessary
                ' A reference conversion only: the bytes are neither copied nor validated.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetTaxSoftwareForms finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetTaxSoftwareFormsCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaxSoftwareFormsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetTaxSoftwareFormsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply; element zero is read as a byte array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array given to the constructor.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Callers that need the length must check for Nothing first, because reading Length on
        ''' Nothing throws.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Cancelled with no Error throws InvalidOperationException before the cast.
                Me.RaiseExceptionIfNecessary
                ' For example, element zero holding a 0-byte array returns an array with Length 0
                ' and no error.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply storage; only the first slot is used.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base receives exception, cancelled and userState in that order; results is the only
        ''' argument this class keeps itself.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only: with no setter, the reply can only come from the constructor's array.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The outcome check runs before any access to the array.
                Me.RaiseExceptionIfNecessary
                ' A results array of length 0 throws IndexOutOfRangeException here, but only after
                ' the outcome check has passed.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetParentAttachmentCode finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetParentAttachmentCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetParentAttachmentCodeCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetParentAttachmentCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference for the getter.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Byte(); the getter does not interpret the bytes in any way.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' As in every getter here, the outcome check comes before the cast.
                Me.RaiseExceptionIfNecessary
                ' A non-array object in element zero, such as a String, throws
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetEngFormNonRefFields finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetEngFormNonRefFieldsCompletedEventHandler(ByVal sender As Object, ByVal e As GetEngFormNonRefFieldsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetEngFormNonRefFieldsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array; element zero is the byte result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, but the args type itself is Public, so handlers outside this
        ''' assembly can still read it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the stored byte array as it is.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' A failed call never reaches the cast.
                Me.RaiseExceptionIfNecessary
                ' For example, if index zero holds a Byte() of 100 elements, that 100-byte array
                ' is returned.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when StartExport finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub StartExportCompletedEventHandler(ByVal sender As Object, ByVal e As StartExportCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class StartExportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the reply for the untyped Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' An Object result, so the getter makes no promise about the type.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' Same order as everywhere: the error is checked first, then cancellation.
                Me.RaiseExceptionIfNecessary
                ' The value comes back boxed. With Option Strict Off a caller can assign it
                ' straight to a typed variable, and the conversion then happens at that
                ' assignment.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when ImportTRComplete finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ImportTRCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As ImportTRCompleteCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ImportTRCompleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array whose first element should be a String array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without copying.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns a String array, unlike the single String returned by GetFile.
        ''' </summary>
        Public ReadOnly Property Result() As String()
            Get
                ' A failed call throws TargetInvocationException here.
                Me.RaiseExceptionIfNecessary
                ' Element zero must be a String() or Nothing. An Object() that happens to hold
                ' strings is a different array type and throws InvalidCastException.
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when TransferAxFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub TransferAxFileCompletedEventHandler(ByVal sender As Object, ByVal e As TransferAxFileCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TransferAxFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply; element zero is converted to Integer.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The same constructor shape as the other args classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Integer is a value type and is never Nothing, so a missing reply and a zero look the
        ''' same.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' The check runs before the conversion, so a cancelled call never yields 0 by
                ' accident.
                Me.RaiseExceptionIfNecessary
                ' Uses the runtime Integer conversion under Option Strict Off. Nothing gives 0 and
                ' the string "42" gives 42. A boxed Double 2.5 gives 2 and 3.5 gives 4, by
                ' rounding half to even. A value beyond Integer range, such as 3000000000.0,
                ' throws OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array; element zero is converted to String.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply array for Result.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns a single String, not a String array.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' The error or cancellation check runs before the conversion.
                Me.RaiseExceptionIfNecessary
                ' The Object-to-String conversion runs at run time. Nothing stays Nothing, a boxed
                ' Integer 7 becomes "7", a boxed True becomes "True", and a String passes through
                ' unchanged.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when XmlGetFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub XmlGetFileCompletedEventHandler(ByVal sender As Object, ByVal e As XmlGetFileCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class XmlGetFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored by reference.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns raw bytes; any decoding is left to the caller.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' A failed or cancelled call throws before the cast below.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing; any other non-Byte() value throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetUltraAllFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetUltraAllFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetUltraAllFileCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetUltraAllFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array whose first element is a jagged Object array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A jagged array: each element is itself an Object array, and each of those may have its
        ''' own length.
        ''' </summary>
        Public ReadOnly Property Result() As Object()()
            Get
                ' The check runs first; the nested arrays are not touched if the call failed.
                Me.RaiseExceptionIfNecessary
                ' For example, an Object()() with three inner arrays of lengths 2, 5 and 0 comes
                ' back unchanged. A rectangular Object(,) is a different type and throws
                ' InvalidCastException.
                Return CType(Me.results(0),Object()())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetPathofExport finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetPathofExportCompletedEventHandler(ByVal sender As Object, ByVal e As GetPathofExportCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetPathofExportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the DataSet reply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array reference.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as DataSet, and Nothing is possible.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Outcome check before the cast.
                Me.RaiseExceptionIfNecessary
                ' Returns the same DataSet instance; nothing is cloned.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetExportFilePaths finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetExportFilePathsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExportFilePathsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetExportFilePathsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for the DataSet result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without copying.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Recomputed on each read; there is no cached DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' When Error is set, the handler sees it as the InnerException of the thrown
                ' TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                ' A DataSet or Nothing passes through, and any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when blnCheckValidExport_Pro finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub blnCheckValidExport_ProCompletedEventHandler(ByVal sender As Object, ByVal e As blnCheckValidExport_ProCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class blnCheckValidExport_ProCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply; element zero is converted to Boolean.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Boolean result, so Nothing reads as False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' A cancelled call throws here instead of returning False.
                Me.RaiseExceptionIfNecessary
                ' For example, a boxed string "False" gives False and a boxed Integer 1 gives
                ' True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetLacFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetLacFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetLacFileCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetLacFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for the byte result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns a byte array, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The check comes first.
                Me.RaiseExceptionIfNecessary
                ' Same reference cast as the other Byte() results; a zero-length array is returned
                ' as it is.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetExportSkipData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetExportSkipDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetExportSkipDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetExportSkipDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept by reference.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Byte() result; the same array object comes back on every read.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws on error or cancellation before any bytes are returned.
                Me.RaiseExceptionIfNecessary
                ' An empty results array throws IndexOutOfRangeException here once the check has
                ' passed.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetControlNumber finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetControlNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetControlNumberCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetControlNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for a DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored for the getter.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as DataSet; check for Nothing before reading its tables.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Error before cancellation, as in the other getters.
                Me.RaiseExceptionIfNecessary
                ' For example, a DataSet with one table in element zero is returned with
                ' Tables.Count equal to 1.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetChecklistDataSet finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetChecklistDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As GetChecklistDataSetCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetChecklistDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Byte(), so the reply is not a DataSet object here; the caller receives bytes.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The outcome check comes first.
                Me.RaiseExceptionIfNecessary
                ' A DataSet in element zero would throw InvalidCastException, because only a
                ' Byte() or Nothing passes this cast.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetSPPolicyData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetSPPolicyDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetSPPolicyDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetSPPolicyDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for the byte result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without copying.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns a byte array or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' A failed call throws TargetInvocationException wrapping Error.
                Me.RaiseExceptionIfNecessary
                ' The cast returns the array by reference.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetSPPolicyDetails finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetSPPolicyDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSPPolicyDetailsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetSPPolicyDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Byte() result, read fresh on each access.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' A cancelled call with no error throws InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' A non-array value in element zero throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveCheckListData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveCheckListDataCompletedEventHandler(ByVal sender As Object, ByVal e As SaveCheckListDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SaveCheckListDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array; element zero is converted to Boolean.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored by reference.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A Boolean result; a Nothing reply reads as False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Runs before the conversion, so a failed save is reported as an exception rather
                ' than as False.
                Me.RaiseExceptionIfNecessary
                ' For example, a boxed 0 gives False and the string "True" gives True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateEngagement finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateEngagementCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PopulateEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns bytes or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Outcome check first.
                Me.RaiseExceptionIfNecessary
                ' Reference cast; the bytes are not copied.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulatePages finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulatePagesCompletedEventHandler(ByVal sender As Object, ByVal e As PopulatePagesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PopulatePagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply storage for the byte result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored for the getter.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Byte(), and each read returns the same array.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws before the cast on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing and a Byte() passes through; anything else throws
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateSPELEngagement finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateSPELEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateSPELEngagementCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PopulateSPELEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept, not copied.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Byte() result.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The error takes priority over the cancellation flag.
                Me.RaiseExceptionIfNecessary
                ' For example, a 4-byte array in element zero returns those same 4 bytes.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetNoteTypes finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetNoteTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetNoteTypesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetNoteTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for the DataSet result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored by reference.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet, which may be Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' The check comes first.
                Me.RaiseExceptionIfNecessary
                ' The same DataSet instance is returned, so edits made by a handler are shared
                ' with any later reader.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetVendorSpaceUsers finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetVendorSpaceUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetVendorSpaceUsersCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetVendorSpaceUsersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply; element zero is converted to String.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns a single String.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws on error or cancellation before converting.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing, and a boxed number becomes its text form; for example, 12
                ' becomes "12".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetServiceCenterQuickNotes finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetServiceCenterQuickNotesCompletedEventHandler(ByVal sender As Object, ByVal e As GetServiceCenterQuickNotesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetServiceCenterQuickNotesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for a DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored for the getter.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as DataSet; the getter performs no copy.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Outcome check first.
                Me.RaiseExceptionIfNecessary
                ' A value of any other type in element zero throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetQuickResponses finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetQuickResponsesCompletedEventHandler(ByVal sender As Object, ByVal e As GetQuickResponsesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetQuickResponsesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the DataSet reply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept by reference.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Recomputed on each read.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A failed call never reaches the cast.
                Me.RaiseExceptionIfNecessary
                ' Returns the DataSet, or Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetShapes finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetShapesCompletedEventHandler(ByVal sender As Object, ByVal e As GetShapesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetShapesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array for the byte result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored as given.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns bytes or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The check runs before the cast.
                Me.RaiseExceptionIfNecessary
                ' A Byte() passes through by reference.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveShapes finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveShapesCompletedEventHandler(ByVal sender As Object, ByVal e As SaveShapesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SaveShapesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply; element zero is converted to Boolean.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A Boolean result, so a missing reply reads as False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' A failed or cancelled save throws here instead of returning a value.
                Me.RaiseExceptionIfNecessary
                ' Follows the same Boolean rules as the other save results: Nothing gives False, a
                ' boxed nonzero number gives True, and an unparsable string throws
                ' InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
