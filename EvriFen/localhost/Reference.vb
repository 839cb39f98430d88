' Defines, for each remote operation, a completion delegate and a matching event-args class that
' carries the outcome of an asynchronous call back to whoever subscribed. An args object is built
' inside the assembly from the reply's value array, any exception raised, a cancellation flag and
' the caller's state token. The subscriber then reads Result, which first rethrows a stored
' failure or cancellation and only afterwards takes the first array slot and converts it to that
' operation's return type. The classes share no state with each other, and each instance keeps
' only its own array. With Option Strict Off, those conversions follow Visual Basic's loose rules
' rather than strict casts.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
    
    ''' <summary>
    ''' A handler for this delegate receives the sender together with the typed arguments below, so
    ''' it can read Result without casting from the base AsyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CompareGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As CompareGUIDCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CompareGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw reply values for one call, and Result reads only index 0. A Nothing array
        ''' throws NullReferenceException on that read, and an empty one throws
        ''' IndexOutOfRangeException, but only after the error and cancel checks have passed.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Because the constructor is Friend, only code in this assembly can create these
        ''' arguments, and handlers elsewhere receive them ready-made.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the exception, cancelled flag and userState and exposes them as
            ' Error, Cancelled and UserState. UserState is how a caller tells apart several calls
            ' of the same operation that are in flight together.
            MyBase.New(exception, cancelled, userState)
            ' Only the array reference is stored, so later changes the creator makes to its
            ' elements are seen by Result.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Boolean, so a subscriber gets a plain True/False rather than a boxed object.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' If Error is set, this call throws TargetInvocationException with that error as
                ' its inner exception, and if Cancelled is True it throws
                ' InvalidOperationException. Handlers should therefore test Error and Cancelled
                ' before touching Result.
                Me.RaiseExceptionIfNecessary
                ' CType here uses Visual Basic conversion rules. A Nothing in slot 0 yields False,
                ' a boxed string "True" yields True, and text such as "abc" throws
                ' InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when AddImagesValidity finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddImagesValidityCompletedEventHandler(ByVal sender As Object, ByVal e As AddImagesValidityCompletedEventArgs)

    ''' <summary>
    ''' Carries the String reply of the images-validity call to
    ''' AddImagesValidityCompletedEventHandler subscribers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class AddImagesValidityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as in every args class here: the reply values, of which slot 0 is the only
        ''' one used.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passing the three status values up keeps Error, Cancelled and UserState consistent
            ' with every other args class in the namespace.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' A failed call never reaches the conversion below, because the stored exception
                ' is rethrown first.
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to String stays Nothing, so handlers must allow for a null
                ' reply. A boxed number is turned into its text, for example 5 becomes "5".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SubmitEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As SubmitEngagementCompletedEventArgs)

    ''' <summary>
    ''' Carries the reply of the engagement submission, exposed untyped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class SubmitEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Declared As Object, so no conversion takes place and the caller must cast the value to
        ''' whatever the reply actually holds.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns slot 0 exactly as received, which may be Nothing when the reply carries
                ' no value.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckJobsStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckJobsStatusCompletedEventArgs)

    ''' <summary>
    ''' Carries the String reply of the jobs-status check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CheckJobsStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result after a cancelled call throws InvalidOperationException instead
                ' of returning stale or empty text.
                Me.RaiseExceptionIfNecessary
                ' The same String rules as the images-validity reply apply: Nothing passes
                ' through, and other values are converted to their text form.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddWorksheetCompletedEventHandler(ByVal sender As Object, ByVal e As AddWorksheetCompletedEventArgs)

    ''' <summary>
    ''' Carries the String reply of the worksheet-add call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class AddWorksheetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A handler that compares this value with a literal should expect Nothing on an
                ' empty reply, because no empty string is substituted.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckResubmitValidityCompletedEventHandler(ByVal sender As Object, ByVal e As CheckResubmitValidityCompletedEventArgs)

    ''' <summary>
    ''' Carries the String reply of the resubmit-validity check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CheckResubmitValidityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Errors surface only through this rethrow; the constructor accepts any exception
                ' without inspecting it.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetProcessedbyCompletedEventHandler(ByVal sender As Object, ByVal e As GetProcessedbyCompletedEventArgs)

    ''' <summary>
    ''' Carries a DataSet reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProcessedbyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as System.Data.DataSet, so handlers can reach Tables directly without casting.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' For a class type such as DataSet, CType is a reference conversion. Nothing
                ' passes through, and any other object type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ResubmitProcessCompletedEventHandler(ByVal sender As Object, ByVal e As ResubmitProcessCompletedEventArgs)

    ''' <summary>
    ''' Carries the untyped reply of the resubmit process.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ResubmitProcessCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' As with the engagement submission, the value is returned without conversion and
                ' may be Nothing.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetNoofPagesCompletedEventHandler(ByVal sender As Object, ByVal e As GetNoofPagesCompletedEventArgs)

    ''' <summary>
    ''' Carries a DataSet reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetNoofPagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet returned is the same object held in the array, so every read of
                ' Result yields that one instance and edits to it are visible on later reads.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub TotalPagesAddedBinderCompletedEventHandler(ByVal sender As Object, ByVal e As TotalPagesAddedBinderCompletedEventArgs)

    ''' <summary>
    ''' Carries the Boolean reply of the binder page-total call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class TotalPagesAddedBinderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing value in slot 0 reads as False, which cannot be told apart from a
                ' genuine False reply; check Error to distinguish a failure.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetPublicationDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPublicationDataCompletedEventArgs)

    ''' <summary>
    ''' Carries a DataSet reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetPublicationDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws before the cast if the call failed, so a returned Nothing means the reply
                ' itself held no DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CreatePagesAndThumbnailCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePagesAndThumbnailCompletedEventArgs)

    ''' <summary>
    ''' Carries a byte-array reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CreatePagesAndThumbnailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns Byte() so handlers receive binary content directly, without conversion from a
        ''' string.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Byte() is a reference cast. Nothing stays Nothing, a non-array value
                ' throws InvalidCastException, and the array returned is the stored one, so
                ' writing to it changes what later reads return.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UploadFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)

    ''' <summary>
    ''' Carries the untyped reply of the file upload.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UploadFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' Returned as stored, with no cast; callers decide what type to expect.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateBinderfileDetails finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateBinderfileDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateBinderfileDetailsCompletedEventArgs)

    ''' <summary>
    ''' Carries the Boolean reply of the binder file-details update.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UpdateBinderfileDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Uses the same Boolean conversion as the GUID comparison: Nothing gives False,
                ' and strings are parsed by Visual Basic rules.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateFileCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateFileCompletedEventArgs)

    ''' <summary>
    ''' Carries the String reply of the file update.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UpdateFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts slot 0 to String; any further elements in the reply array are ignored.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetTemplateDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetTemplateDataCompletedEventArgs)

    ''' <summary>
    ''' Carries a DataSet reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetTemplateDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' As in the other args classes, this array is never exposed directly; only its first
        ''' element is reachable through Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Rethrows a stored failure or cancellation first, then casts slot 0 to DataSet,
                ' letting Nothing through and rejecting other types with InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
End Namespace
