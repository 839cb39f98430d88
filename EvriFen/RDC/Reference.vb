' Defines the completion callback delegates and event-argument types for three asynchronous web
' service calls, carrying each call's outcome to subscribers. Each args object takes the raw
' results array, any exception, the cancelled flag and the caller's user state, and the base
' AsyncCompletedEventArgs keeps the last three. Reading Result first rethrows a stored error or
' cancellation, then casts the first array element to the call's return type: a byte array for the
' OCR submission and image retrieval, a Boolean for the form-type check. Constructors are Friend,
' so only code in this assembly creates these objects.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RDC
    
    ''' <summary>
    ''' Callback signature used when SendFormForOCRAndSubmitRDCEngagement finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SendFormForOCRAndSubmitRDCEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As SendFormForOCRAndSubmitRDCEngagementCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class SendFormForOCRAndSubmitRDCEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Return values of the web call; only element 0 is ever read, by Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, cancellation flag and user state that
            ' RaiseExceptionIfNecessary checks later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws InvalidOperationException if the call was cancelled, or a
                ' TargetInvocationException wrapping the stored error, so a failed call never
                ' reaches the cast below.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element comes back as Nothing, while any non-byte-array value makes
                ' the cast throw.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when CheckFormTypeForSendForOCR finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckFormTypeForSendForOCRCompletedEventHandler(ByVal sender As Object, ByVal e As CheckFormTypeForSendForOCRCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CheckFormTypeForSendForOCRCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converting a Nothing element to Boolean yields False, so an empty reply reads
                ' the same as a negative answer.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetImage finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetImageCompletedEventHandler(ByVal sender As Object, ByVal e As GetImageCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class GetImageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Same guarded read as the submission result, returning the image bytes from
                ' element 0.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
End Namespace
