' Carries the outcome of each asynchronous web service operation back to its caller. Every
' operation gets two things: a delegate that a completion handler must match, and an
' AsyncCompletedEventArgs subclass that holds the returned values. When a call ends, code in the
' same assembly builds the arguments object from the raw results array, any exception, the cancel
' flag and the caller's user state, and passes it to a handler of the matching delegate. The
' handler reads Result, which first rethrows a stored error or reports a cancel, and only then
' casts the first array element to the operation's return type. The classes share no state, and
' each instance keeps its own array.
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
    ''' Callback signature used when WriteCachingData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub WriteCachingDataCompletedEventHandler(ByVal sender As Object, ByVal e As WriteCachingDataCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class WriteCachingDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the values the operation returned, in the order the call produced them; only
        ''' element 0 is read, as the text reply.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend keeps construction inside this assembly, so handlers elsewhere can read a result
        ''' but cannot build one. The exception and cancelled values go to the base class, which
        ''' exposes them as Error and Cancelled.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is stored as passed, with no copy and no length check, so a null
            ' or empty array fails only later, when Result indexes it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Must run before the index. If Error is set it throws a TargetInvocationException
                ' wrapping that error, and if Cancelled is True it throws
                ' InvalidOperationException, so a failed call never reaches results(0).
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String turns a Nothing element into Nothing, so a handler
                ' can get Nothing back with no exception.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when PopulateDropDown finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateDropDownCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateDropDownCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PopulateDropDownCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be a byte array; any other type in that slot makes Result throw
        ''' InvalidCastException.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor stores the error, the cancel flag and the user state that
            ' RaiseExceptionIfNecessary checks later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Reading Result on a cancelled call throws rather than returning Nothing, so a
                ' handler that wants to avoid exceptions should test Cancelled and Error first.
                Me.RaiseExceptionIfNecessary
                ' The cast returns the same array object held in results, not a copy, so any
                ' change a handler makes to the bytes is seen by every later reader of Result.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when PopulateLSDMTDataCaching finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateLSDMTDataCachingCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateLSDMTDataCachingCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PopulateLSDMTDataCachingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' When exception is set or cancelled is True, Result throws before it touches results, so
        ''' a Nothing array passed in those cases is never indexed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element comes back as Nothing, while an empty reply comes back as a
                ' zero-length array; handlers have to tell the two apart themselves.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when WriteCachingFDTData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub WriteCachingFDTDataCompletedEventHandler(ByVal sender As Object, ByVal e As WriteCachingFDTDataCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class WriteCachingFDTDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the string returned by the call; later elements, if any, are not
        ''' exposed.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Every read repeats this check, so a handler that reads Result twice on a failed
                ' call gets an exception both times.
                Me.RaiseExceptionIfNecessary
                ' A non-String element is converted rather than rejected, because CType from
                ' Object is a late conversion; a boxed 12, for example, comes back as "12".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetExportPartial finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetExportPartialCompletedEventHandler(ByVal sender As Object, ByVal e As GetExportPartialCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExportPartialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState is whatever the caller attached when it started the call. It reaches the base
        ''' class as UserState, so a handler can tell overlapping calls apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Result is a property, not a stored value, so each read checks the error state
                ' again and casts element 0 again.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when SaveDataPartialForms finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveDataPartialFormsCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDataPartialFormsCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveDataPartialFormsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the operation's Boolean reply, boxed as an Object.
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
                ' CType to Boolean maps a Nothing element to False, so a missing reply reads the
                ' same as an explicit False. A boxed string such as "True" is converted rather
                ' than rejected.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetResubmitPages finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetResubmitPagesCompletedEventHandler(ByVal sender As Object, ByVal e As GetResubmitPagesCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetResubmitPagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only the reference is kept, so if the array's creator changes it after construction,
            ' the change shows through Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Because this check runs first, Error and Cancelled decide whether a handler sees
                ' any data; on a failed or cancelled call the results are ignored.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetStamps finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetStampsCompletedEventHandler(ByVal sender As Object, ByVal e As GetStampsCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetStampsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Parameters come in the order results, exception, cancelled, userState; the last three
        ''' are handed to AsyncCompletedEventArgs unchanged.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' An element of another type, such as a String, fails here with
                ' InvalidCastException, since there is no conversion from String to Byte().
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetStampImages finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetStampImagesCompletedEventHandler(ByVal sender As Object, ByVal e As GetStampImagesCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetStampImagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Storage is per instance and nothing is shared between completion objects, so concurrent
        ''' calls each keep their own replies.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' An exception set on the base class surfaces here as a TargetInvocationException
                ' whose InnerException is the original error.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element passes through as Nothing, so handlers should check for it
                ' before reading Length or indexing the bytes.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when AddOrganizer finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddOrganizerCompletedEventHandler(ByVal sender As Object, ByVal e As AddOrganizerCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AddOrganizerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same contract as the other completion classes: results holds the reply, and the
        ''' remaining arguments feed Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' The byte array is handed out by reference, so two handlers reading the same
                ' event share one buffer.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetEngagementStatus finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetEngagementStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GetEngagementStatusCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetEngagementStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is the status text returned by the call.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A cancelled call throws InvalidOperationException here instead of returning an
                ' empty or Nothing status.
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 yields Nothing rather than an empty string, so a status
                ' comparison should allow for both.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetUserData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetUserDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserDataCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to hold a System.Data.DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A handler that catches the exception thrown here can still inspect Error and
                ' Cancelled directly, because those properties do not throw.
                Me.RaiseExceptionIfNecessary
                ' The DataSet is returned by reference, so a handler that adds rows or tables
                ' changes the object that later reads of Result return. An element of another type
                ' throws InvalidCastException, and Nothing passes through as Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetDomainEngStatus finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDomainEngStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GetDomainEngStatusCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDomainEngStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the arguments without validating them; checking happens only when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' As with the other DataSet result, the cast checks only the runtime type and
                ' passes Nothing through, so an absent data set reaches the handler as Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetURL finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetURLCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetURLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is the string reply, returned unchanged apart from the cast.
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
                ' A boxed non-string value is turned into text by the runtime conversion rather
                ' than rejected; Nothing stays Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when CheckFormStatus finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckFormStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckFormStatusCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckFormStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the operation's numeric reply, boxed as an Object.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' A failed call throws here, so a handler never sees a default 0 standing in for
                ' an error.
                Me.RaiseExceptionIfNecessary
                ' CType to Integer applies the runtime numeric conversion: Nothing becomes 0, a
                ' boxed String "42" becomes 42, a boxed Double 2.5 becomes 2 because the
                ' conversion rounds half to even, and a value outside Integer's range throws
                ' OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when GetLeadSheet finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetLeadSheetCompletedEventHandler(ByVal sender As Object, ByVal e As GetLeadSheetCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLeadSheetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Only code in this assembly can create the object; exception, cancelled and userState go
        ''' straight to the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element comes back as Nothing, and a wrong type throws
                ' InvalidCastException; the bytes themselves are not checked.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when SavePrintSetUp finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SavePrintSetUpCompletedEventHandler(ByVal sender As Object, ByVal e As SavePrintSetUpCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SavePrintSetUpCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is the integer the call returned.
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
                ' Nothing in element 0 converts to 0, so Result alone cannot distinguish a missing
                ' reply from a real zero.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when SubmitEngagement finishes; a handler must accept the sender and
    ''' a SubmitEngagementCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SubmitEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As SubmitEngagementCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SubmitEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 carries the Boolean outcome of the submission, boxed as an Object.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The arguments mirror the other completion classes, so this type can be built and read
        ''' the same way.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' If the submission raised an error or was cancelled, this throws, so False from
                ' Result means a completed call that returned False or an element that was
                ' Nothing.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element becomes False and a boxed string such as "False" is parsed,
                ' following the runtime Boolean conversion.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    
    ''' <summary>
    ''' Callback signature used when CheckDEO_Ref_Data finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckDEO_Ref_DataCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDEO_Ref_DataCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckDEO_Ref_DataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be a byte array returned by the call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The results reference is kept as given, and its length is checked only implicitly when
        ''' Result reads index 0.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The error and cancel checks come before the cast, so an exception stored at
                ' construction wins over any data in results.
                Me.RaiseExceptionIfNecessary
                ' Returns the stored byte array itself; Nothing passes through, and any other type
                ' raises InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
End Namespace
