' Defines, for each of several asynchronous web-service operations, a completion delegate and a
' matching event-argument class that carries the finished call's outcome to its handlers. Whoever
' completes a call builds the argument object from four things: the raw results array, any
' exception, a cancelled flag and the caller's state object. It then invokes the delegate. A
' handler reads Result, which first rethrows any failure or cancellation and only then converts
' element 0 of the array to the operation's return type. The classes share no state, since each
' instance keeps its own array reference, so handlers should check Error and Cancelled, or catch,
' before reading Result.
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
    ''' Callback signature used when GetProfxDefaultOptions finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetProfxDefaultOptionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfxDefaultOptionsCompletedEventArgs)

    ''' <summary>
    ''' Wraps the outcome of one asynchronous call whose return value is a DataSet. Error, Cancelled
    ''' and UserState come from AsyncCompletedEventArgs, and Result adds typed access to the
    ''' payload. DebuggerStepThrough makes the debugger step over these members instead of into
    ''' them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetProfxDefaultOptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array reference exactly as passed to the constructor, not a copy, so a change
        ''' the creator makes to the array after construction still shows through Result. Only
        ''' element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create the arguments, and a handler receives
        ''' them ready-made. On a failed or cancelled call the results array is never indexed, so
        ''' Nothing is acceptable for it there.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Must be the first statement in a Visual Basic constructor. The base class stores the
            ' exception, cancelled flag and user state that RaiseExceptionIfNecessary and the
            ' public Error, Cancelled and UserState properties later report.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Rethrows before converting. If Error is set, a TargetInvocationException wrapping it is
        ''' thrown; otherwise, if Cancelled is True, an InvalidOperationException is thrown. Only a
        ''' successful call reaches the cast.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' This is a reference conversion, so the same DataSet instance is returned on
                ' every read and tables changed by one handler are seen by the next. Nothing stays
                ' Nothing, and any other object type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveSignOff finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveSignOffCompletedEventHandler(ByVal sender As Object, ByVal e As SaveSignOffCompletedEventArgs)

    ''' <summary>
    ''' Carries a Boolean return value from an asynchronous call to its completion handler,
    ''' alongside the inherited Error, Cancelled and UserState.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SaveSignOffCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same array the completer supplied; element 0 holds the Boolean boxed as Object.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Passes the three status values straight to the base class and keeps only the array
        ''' itself.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result is not cached, so on a failed call it throws each time it is read. Every handler
        ''' attached to the event therefore sees the exception, not only the first one.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Uses the Visual Basic conversion from Object. Nothing becomes False, and a boxed
                ' number becomes True unless it is zero, so boxed 0 gives False and boxed 7 gives
                ' True. A string such as "True" is parsed, and unconvertible text throws
                ' InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateSignOffHistory finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateSignOffHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateSignOffHistoryCompletedEventArgs)

    ''' <summary>
    ''' Delivers a DataSet result. UserState lets a handler tell which pending call a completion
    ''' belongs to when several calls were started with different state objects.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class PopulateSignOffHistoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws rather than returning Nothing when the call failed. A Nothing from this property
        ''' therefore means element 0 of the results array itself was Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' No copy is made, so Copy the DataSet first if it must stay unaffected by changes
                ' other handlers make.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when RenameSheetNameInPages finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub RenameSheetNameInPagesCompletedEventHandler(ByVal sender As Object, ByVal e As RenameSheetNameInPagesCompletedEventArgs)

    ''' <summary>
    ''' Delivers an Integer return value; what the number signifies is decided by the remote
    ''' operation, not here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class RenameSheetNameInPagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be a boxed Integer or something Visual Basic can convert to
        ''' one.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' To avoid catching exceptions, check e.Error and e.Cancelled first. Result is the only
        ''' member here that throws on failure.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Follows the Visual Basic conversion rules. Nothing gives 0, a boxed 42 or the
                ' string "42" gives 42, and a boxed Double 2.5 rounds to even and gives 2. A value
                ' outside Integer range, such as a Long 3000000000, throws OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when LaunchAppByNewMethod finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub LaunchAppByNewMethodCompletedEventHandler(ByVal sender As Object, ByVal e As LaunchAppByNewMethodCompletedEventArgs)

    ''' <summary>
    ''' Argument object for a completion that reports a Boolean. DesignerCategory("code") tells
    ''' Visual Studio to open the class in the code editor rather than a designer.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class LaunchAppByNewMethodCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Nothing is validated here. A Nothing or empty array is accepted and only fails later, if
        ''' Result is read on a successful call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Error takes precedence over Cancelled. When both are set, the handler sees the
        ''' TargetInvocationException, whose InnerException is the original failure.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Only element 0 counts; any further elements the array may hold are ignored.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SPDomainDefaultInputOption finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SPDomainDefaultInputOptionCompletedEventHandler(ByVal sender As Object, ByVal e As SPDomainDefaultInputOptionCompletedEventArgs)

    ''' <summary>
    ''' Delivers a DataSet payload to the completion handler for its operation.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SPDomainDefaultInputOptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Parameter order follows the base constructor except for the leading results array:
        ''' exception, then cancelled, then user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result is evaluated on each read instead of being stored, so the status check and the
        ''' cast repeat every time.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet is cast only, never cloned or validated, so an empty DataSet with no
                ' tables passes through unchanged.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SPDefaultInputOption finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SPDefaultInputOptionCompletedEventHandler(ByVal sender As Object, ByVal e As SPDefaultInputOptionCompletedEventArgs)

    ''' <summary>
    ''' DataSet-carrying completion arguments, built and read like the other DataSet classes here
    ''' and differing only in the delegate they pair with.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SPDefaultInputOptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Set once in the constructor and never reassigned; nothing else in the class writes to
        ''' it.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Handlers that need the status after a failure should read Error, Cancelled or UserState,
        ''' which never throw, unlike Result.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' If element 0 holds something other than a DataSet, such as a String, the cast
                ' throws InvalidCastException when the handler reads Result.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateReSubmitData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateReSubmitDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateReSubmitDataCompletedEventArgs)

    ''' <summary>
    ''' Delivers an Integer result to its completion handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class UpdateReSubmitDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Any exception passed here is only recorded. The constructor itself never throws for a
        ''' failed call; the throw waits until Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed Integer converts directly, but Nothing yields 0. This property alone
                ' therefore cannot tell a returned 0 from a missing value.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetProcessorDetails finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetProcessorDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProcessorDetailsCompletedEventArgs)

    ''' <summary>
    ''' Carries a DataSet for the completion of its operation.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetProcessorDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the array by reference, so the creator should not reuse that array for another
        ''' call while handlers may still read Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Tables, relations and rows arrive exactly as placed in element 0; no schema
                ' check happens here.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when Is1040NR finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub Is1040NRCompletedEventHandler(ByVal sender As Object, ByVal e As Is1040NRCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments. As with the others, the outcome is reachable only through
    ''' Result after the status checks pass.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class Is1040NRCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed Boolean converts directly. Because Visual Basic conversion rules apply
                ' rather than a strict unbox, a boxed numeric 0 would give False and 1 would give
                ' True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateEngagementIndexDataSet finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateEngagementIndexDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateEngagementIndexDataSetCompletedEventArgs)

    ''' <summary>
    ''' Delivers a raw Byte array, and decoding the bytes is left entirely to the handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class PopulateEngagementIndexDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to hold a Byte array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws on failure or cancellation before touching the array, so any array returned
        ''' belongs to a successful call.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the same array object each time without copying, so a handler that
                ' overwrites bytes changes what later handlers read. Nothing stays Nothing, and an
                ' empty array keeps Length 0.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulatePreDefinedIndexDescription finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulatePreDefinedIndexDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As PopulatePreDefinedIndexDescriptionCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments for another operation, built and read the same way.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class PopulatePreDefinedIndexDescriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' A String or DataSet in element 0 makes this cast throw InvalidCastException
                ' instead of returning bytes.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when EditTreeNode finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub EditTreeNodeCompletedEventHandler(ByVal sender As Object, ByVal e As EditTreeNodeCompletedEventArgs)

    ''' <summary>
    ''' Integer completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class EditTreeNodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' With the value 3 boxed in element 0 the handler reads 3. A boxed Short 3 also
                ' gives 3, since widening conversions from Object succeed.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when DeleteTreeNode finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub DeleteTreeNodeCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTreeNodeCompletedEventArgs)

    ''' <summary>
    ''' Integer result holder for its completion delegate.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class DeleteTreeNodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Wrap reads in Try/Catch or check e.Error first. On failure, the InnerException of the
        ''' thrown TargetInvocationException is the exception given to the constructor.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts to Integer by Visual Basic rules, so a boxed Boolean True would come
                ' out as -1 and False as 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when AddTreeNode finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddTreeNodeCompletedEventHandler(ByVal sender As Object, ByVal e As AddTreeNodeCompletedEventArgs)

    ''' <summary>
    ''' Integer completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class AddTreeNodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState is handed to the base class unchanged and comes back through UserState as the
        ''' same object reference.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Overflow is possible only when element 0 holds a wider type; a boxed Integer
                ' always converts without loss.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when AddNewPredefineWorkPaper finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddNewPredefineWorkPaperCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewPredefineWorkPaperCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class AddNewPredefineWorkPaperCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Cancellation surfaces here as InvalidOperationException, distinct from the
        ''' TargetInvocationException used for errors, so a handler catching only one type will miss
        ''' the other.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when EditPredefineWorkPaper finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub EditPredefineWorkPaperCompletedEventHandler(ByVal sender As Object, ByVal e As EditPredefineWorkPaperCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class EditPredefineWorkPaperCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed String "1" would convert to True and "0" to False, because the Visual
                ' Basic Boolean conversion also accepts numeric text.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetPrintOptions finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetPrintOptionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrintOptionsCompletedEventArgs)

    ''' <summary>
    ''' DataSet completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetPrintOptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be a DataSet or Nothing; a lone DataTable would throw
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SavePrintOptions finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SavePrintOptionsCompletedEventHandler(ByVal sender As Object, ByVal e As SavePrintOptionsCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SavePrintOptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' On a cancelled call this throws even though Error is Nothing, so checking Error alone is
        ''' not enough before reading.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 reads as False, the same as an explicit False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetCategory finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As GetCategoryCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetCategoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps whatever array it is given, including Nothing, without checking its length.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' A zero-length array is returned as is, so a handler must check Length before
                ' indexing into it.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetAllDataMaster finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetAllDataMasterCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllDataMasterCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetAllDataMasterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read repeats the status check before returning the stored array.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' The caller receives the stored array itself; assigning a new array to the
                ' handler's variable does not affect later reads, but editing its elements does.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetFunc_By_Category finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetFunc_By_CategoryCompletedEventHandler(ByVal sender As Object, ByVal e As GetFunc_By_CategoryCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetFunc_By_CategoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast only, with no decoding or length check on the bytes.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetFunc_By_Name finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetFunc_By_NameCompletedEventHandler(ByVal sender As Object, ByVal e As GetFunc_By_NameCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetFunc_By_NameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 reaches the handler as Nothing, not as an empty array.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetFunc_By_FuncID finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetFunc_By_FuncIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetFunc_By_FuncIDCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetFunc_By_FuncIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Same reference-cast behavior as the other Byte() results: no copy, and
                ' InvalidCastException for a non-array value.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when saveMostRecently finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub saveMostRecentlyCompletedEventHandler(ByVal sender As Object, ByVal e As saveMostRecentlyCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class saveMostRecentlyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Boolean by Visual Basic rules, with Nothing giving False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetParameter_By_FuncID finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetParameter_By_FuncIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetParameter_By_FuncIDCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetParameter_By_FuncIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is returned as a Byte array without copying.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetParameter_By_ParameterID finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetParameter_By_ParameterIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetParameter_By_ParameterIDCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetParameter_By_ParameterIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is returned as a Byte array; a value of any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetFuncMater_Name finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetFuncMater_NameCompletedEventHandler(ByVal sender As Object, ByVal e As GetFuncMater_NameCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetFuncMater_NameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is returned as a Byte array, with Nothing passed through unchanged.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateEngDataForPro finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateEngDataForProCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateEngDataForProCompletedEventArgs)

    ''' <summary>
    ''' DataSet completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class PopulateEngDataForProCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The returned DataSet is shared by every handler on this event.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveEngagement finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As SaveEngagementCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments, read through Result like the others.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SaveEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is returned as a Byte array; no copy is taken.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when CheckAuthentication finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckAuthenticationCompletedEventHandler(ByVal sender As Object, ByVal e As CheckAuthenticationCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class CheckAuthenticationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A failed call throws here instead of yielding False, so False from this property comes
        ''' only from a completed call.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when IsPortingdone finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub IsPortingdoneCompletedEventHandler(ByVal sender As Object, ByVal e As IsPortingdoneCompletedEventArgs)

    ''' <summary>
    ''' Integer completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class IsPortingdoneCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Integer, where Nothing gives 0 and out-of-range values
                ' throw OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetNewLS finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetNewLSCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewLSCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetNewLSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Boolean; non-zero numbers give True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetUltraClient finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetUltraClientCompletedEventHandler(ByVal sender As Object, ByVal e As GetUltraClientCompletedEventArgs)

    ''' <summary>
    ''' Carries a String result to its completion handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetUltraClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The string sits boxed in element 0 like every other result type; nothing here checks its
        ''' content.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws on failure or cancellation before any conversion is attempted.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Visual Basic string conversion: a String passes through unchanged, a boxed 5
                ' becomes "5" and a boxed True becomes "True". Nothing stays Nothing, so test for
                ' it before calling string methods.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when IsDRABEVODomain finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub IsDRABEVODomainCompletedEventHandler(ByVal sender As Object, ByVal e As IsDRABEVODomainCompletedEventArgs)

    ''' <summary>
    ''' String completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class IsDRABEVODomainCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 converts to String by Visual Basic rules, and an object of a type with
                ' no such conversion throws InvalidCastException.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetUltraZpxValue finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetUltraZpxValueCompletedEventHandler(ByVal sender As Object, ByVal e As GetUltraZpxValueCompletedEventArgs)

    ''' <summary>
    ''' Integer completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetUltraZpxValueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed Double 3.5 would round to even and give 4, while 2.5 gives 2.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when CheckLockedBy finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckLockedByCompletedEventHandler(ByVal sender As Object, ByVal e As CheckLockedByCompletedEventArgs)

    ''' <summary>
    ''' String completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class CheckLockedByCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a String, passing Nothing through.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveLockedBy finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveLockedByCompletedEventHandler(ByVal sender As Object, ByVal e As SaveLockedByCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SaveLockedByCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 converted to Boolean, with Nothing giving False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when IsEncryptEngagement finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub IsEncryptEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As IsEncryptEngagementCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class IsEncryptEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the converted Boolean only after the error and cancellation checks pass.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveRating finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveRatingCompletedEventHandler(ByVal sender As Object, ByVal e As SaveRatingCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SaveRatingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Boolean; boxed 0 gives False and any other number gives
                ' True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetRatingData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetRatingDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetRatingDataCompletedEventArgs)

    ''' <summary>
    ''' String completion arguments.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetRatingDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a String; numbers and Booleans become their text form.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveRatingData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveRatingDataCompletedEventHandler(ByVal sender As Object, ByVal e As SaveRatingDataCompletedEventArgs)

    ''' <summary>
    ''' Boolean completion arguments, the last pairing in this namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class SaveRatingDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Like every constructor here, it stores the array reference and forwards the other three
        ''' values to the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 converted to Boolean by Visual Basic rules.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
