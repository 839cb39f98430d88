' Carries the outcomes of asynchronous web-service calls back to the code that started them. In
' the VerificationWizard namespace each operation has a handler delegate and a matching arguments
' class. The code that completes a call builds the arguments from a results array, the failure if
' any, a cancellation flag and the caller's state token, then invokes the delegate. A handler
' reads Result, which first rethrows a recorded failure or cancellation and only then returns the
' first array element converted to that operation's type. The AddImages namespace declares only
' handler delegates, each taking a sender and an operation-specific arguments object.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace VerificationWizard

    ''' <summary>
    ''' Callback signature used when PopulateDropDownData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateDropDownDataCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateDropDownDataCompletedEventArgs)

    ''' <summary>
    ''' Result yields a DataSet. Reading it after a failed or cancelled call throws instead of
    ''' returning a partial value, so a handler that wants to avoid exceptions should test Error or
    ''' Cancelled first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class PopulateDropDownDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw values the call produced. Only index 0 is ever read, so any further
        ''' elements are kept but ignored.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to code in the same assembly, so outside code receives
        ''' instances only through the handler.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the exception, cancel flag and user state and exposes them as
            ' Error, Cancelled and UserState. UserState lets a caller with several calls in flight
            ' tell which one has completed.
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept as given, not copied, so later changes to that array
            ' show through Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws TargetInvocationException wrapping Error when the call failed, or else
                ' InvalidOperationException when it was cancelled. Only a successful call reaches
                ' the return below.
                Me.RaiseExceptionIfNecessary
                ' CType raises InvalidCastException if element 0 is not a DataSet, while a Nothing
                ' element comes back as Nothing. A Nothing or empty results array fails on the
                ' index before any cast.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when SaveDuplicateData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveDuplicateDataCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDuplicateDataCompletedEventArgs)

    ''' <summary>
    ''' Unlike the typed variants, Result here is plain Object, so the handler has to convert the
    ''' value itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class SaveDuplicateDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same layout as the other argument classes: the payload sits at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the reference only; no length check is made here, so a bad array surfaces
            ' later, on the first read of Result.
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns element 0 with no conversion at all; a Nothing element reaches the handler as
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' The failure check runs even though no conversion follows, so a failed call never
                ' yields a stale value.
                Me.RaiseExceptionIfNecessary
                Return Me.results(0)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateTaxExempt finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateTaxExemptCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTaxExemptCompletedEventArgs)

    ''' <summary>
    ''' Result is an Integer produced by Visual Basic conversion of the stored value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateTaxExemptCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The getter never caches its answer, so every read repeats the failure check and the
        ''' conversion.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType applies Visual Basic rules: a boxed 3 returns 3, the string "7" returns 7,
                ' and a Nothing element returns 0, so a returned 0 cannot be told apart from a
                ' missing value.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when AddStateTaxableRecords finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddStateTaxableRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As AddStateTaxableRecordsCompletedEventArgs)

    ''' <summary>
    ''' Integer-valued completion arguments with the same read-after-check contract as the other
    ''' classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class AddStateTaxableRecordsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The base constructor has already recorded the error and cancel state before this
            ' assignment runs.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                ' When Cancelled is True and Error is Nothing, this throws
                ' InvalidOperationException, so a cancelled call never reports a count.
                Me.RaiseExceptionIfNecessary
                ' A boxed Long such as 5000000000 lies outside the Integer range, so the
                ' conversion raises OverflowException rather than wrapping around.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when DeleteTaxExemptData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub DeleteTaxExemptDataCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTaxExemptDataCompletedEventArgs)

    ''' <summary>
    ''' Integer result; the value is converted on each read rather than when the arguments are
    ''' built.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class DeleteTaxExemptDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' An empty array is accepted here, but Result would then raise
            ' IndexOutOfRangeException after the failure check passes.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                ' Checking first keeps the cast from running on a results array left incomplete by
                ' a failed call.
                Me.RaiseExceptionIfNecessary
                ' A boxed Double such as 2.5 is rounded to the nearest even integer by the
                ' conversion, giving 2; 3.5 gives 4.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetResidentState finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetResidentStateCompletedEventHandler(ByVal sender As Object, ByVal e As GetResidentStateCompletedEventArgs)

    ''' <summary>
    ''' Result is a String obtained by converting element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetResidentStateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array; this class offers no way to replace or clear it
            ' afterwards.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed String passes through unchanged and a Nothing element returns Nothing.
                ' Other values are converted, so a boxed Integer 12 comes back as "12".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetFilingStatus finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetFilingStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GetFilingStatusCompletedEventArgs)

    ''' <summary>
    ''' String-valued arguments, read in the same order: failure check first, then conversion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetFilingStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The parameter list matches the other argument classes, so the completing code can build
        ''' any of them the same way.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Error takes precedence: if a call both failed and was marked cancelled, the
                ' TargetInvocationException is thrown rather than InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' An empty string and Nothing both travel through unchanged, so a handler must
                ' treat them as distinct cases.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateWizardData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateWizardDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateWizardDataCompletedEventArgs)

    ''' <summary>
    ''' Object-typed result; the stored value is handed over uncast.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateWizardDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The results array is shared with whoever built the arguments, because only the
            ' reference is stored.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' Because no cast happens here, a type mismatch shows up only where the handler
                ' converts the value.
                Return Me.results(0)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when InsertAuditTrail finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub InsertAuditTrailCompletedEventHandler(ByVal sender As Object, ByVal e As InsertAuditTrailCompletedEventArgs)

    ''' <summary>
    ''' Object result, the same contract as the other untyped variants.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class InsertAuditTrailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' A handler that needs a specific type must cast the value itself and deal with Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' The check still applies, so reading Result after a cancelled call throws even
                ' though nothing is converted.
                Me.RaiseExceptionIfNecessary
                Return Me.results(0)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetMuniBondMasterData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetMuniBondMasterDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetMuniBondMasterDataCompletedEventArgs)

    ''' <summary>
    ''' Result is a Byte array; the bytes are handed over without being interpreted here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetMuniBondMasterDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the reference directly; the bytes inside are neither copied nor checked.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the very array object held in results, so a handler that changes the
                ' bytes also changes what later reads of Result return.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetTaxExemptMuniCodes finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetTaxExemptMuniCodesCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaxExemptMuniCodesCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result; the contract matches the other Byte() variants.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetTaxExemptMuniCodesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The payload is expected at index 0 of this array.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' With an error present this throws before the cast, so InvalidCastException never
                ' hides the real failure.
                Me.RaiseExceptionIfNecessary
                ' A zero-length array is returned as is and differs from a Nothing element, which
                ' also comes back as Nothing; a handler should check for both.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetImage finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetImageCompletedEventHandler(ByVal sender As Object, ByVal e As GetImageCompletedEventArgs)

    ''' <summary>
    ''' Byte-array completion arguments; the decoding of the bytes is left to the handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetImageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeping the reference avoids copying a possibly large payload when the arguments are
            ' built.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' If element 0 holds something other than a Byte array, such as a String, CType
                ' throws InvalidCastException instead of converting.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetDataVolumeTesting finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDataVolumeTestingCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataVolumeTestingCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result, read through the same check-then-cast getter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetDataVolumeTestingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The stored array stays reachable for as long as these arguments are referenced.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Reading Result inside a handler for a failed call throws a
                ' TargetInvocationException, whose InnerException is the original error.
                Me.RaiseExceptionIfNecessary
                ' Two reads return the same array reference, since nothing is copied or rebuilt.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetPrimaryFaxFormFields_2011 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetPrimaryFaxFormFields_2011CompletedEventHandler(ByVal sender As Object, ByVal e As GetPrimaryFaxFormFields_2011CompletedEventArgs)

    ''' <summary>
    ''' Byte-array result for this operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetPrimaryFaxFormFields_2011CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' No validation is done here: the array's length and contents are taken as given.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' The check depends only on the state given to the constructor, which cannot
                ' change later, so every read gives the same outcome.
                Me.RaiseExceptionIfNecessary
                ' Cast to Byte() without any copy; a Nothing element yields Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetTaxFormFields_2011 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetTaxFormFields_2011CompletedEventHandler(ByVal sender As Object, ByVal e As GetTaxFormFields_2011CompletedEventArgs)

    ''' <summary>
    ''' Byte-array result, following the same layout as its neighbours.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetTaxFormFields_2011CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Index 0 of this array is the only slot Result reads.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Cancellation alone, with no error, produces InvalidOperationException here.
                Me.RaiseExceptionIfNecessary
                ' An element holding an Integer array cannot be converted to Byte(), so CType
                ' throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetAllCFAIdentifiers_2011 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetAllCFAIdentifiers_2011CompletedEventHandler(ByVal sender As Object, ByVal e As GetAllCFAIdentifiers_2011CompletedEventArgs)

    ''' <summary>
    ''' Byte-array result; the handler decides how to read the bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetAllCFAIdentifiers_2011CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept unchanged; the array is never resized or trimmed here.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' A handler can avoid the exception by testing Error and Cancelled before touching
                ' Result.
                Me.RaiseExceptionIfNecessary
                ' A payload of three bytes comes back as a three-element array, the same object
                ' that was stored.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetAlreadyAssociatedForm_2011 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetAlreadyAssociatedForm_2011CompletedEventHandler(ByVal sender As Object, ByVal e As GetAlreadyAssociatedForm_2011CompletedEventArgs)

    ''' <summary>
    ''' Byte-array result returned by reference.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetAlreadyAssociatedForm_2011CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Assigning after the base call means that error and cancel state are set before the
            ' payload.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' The call succeeds quietly only when Error is Nothing and Cancelled is False.
                Me.RaiseExceptionIfNecessary
                ' Nothing at index 0 gives Nothing, not an empty array.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when AddUpdateNewForm_2011 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddUpdateNewForm_2011CompletedEventHandler(ByVal sender As Object, ByVal e As AddUpdateNewForm_2011CompletedEventArgs)

    ''' <summary>
    ''' Unlike most operations near it, this one reports an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class AddUpdateNewForm_2011CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept whole, although only its first slot matters.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                ' The exception is thrown from inside the property getter, so it surfaces at the
                ' handler's first read of Result.
                Me.RaiseExceptionIfNecessary
                ' A Boolean True element converts to -1 under Visual Basic rules and False
                ' converts to 0, so a boolean payload reads as an integer.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateParentAssociationItem_2011 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateParentAssociationItem_2011CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateParentAssociationItem_2011CompletedEventArgs)

    ''' <summary>
    ''' Byte-array result; compare the Integer-returning arguments class just above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateParentAssociationItem_2011CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array by reference; no defensive copy is made.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' A failed call never hands over partially received bytes, because the check runs
                ' first.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 cast to Byte(); the same array object is returned on every
                ' read.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetSelfParentFaxForm_2011 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetSelfParentFaxForm_2011CompletedEventHandler(ByVal sender As Object, ByVal e As GetSelfParentFaxForm_2011CompletedEventArgs)

    ''' <summary>
    ''' Byte-array result, read with the usual check-then-cast sequence.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetSelfParentFaxForm_2011CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The results array must have at least one element for Result to succeed.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Failure and cancellation are reported before any value, so the handler sees
                ' either an exception or the payload, never both.
                Me.RaiseExceptionIfNecessary
                ' A mismatched element type raises InvalidCastException at this line.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when EvaluateUnAssociatedMapping finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub EvaluateUnAssociatedMappingCompletedEventHandler(ByVal sender As Object, ByVal e As EvaluateUnAssociatedMappingCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result; nothing here inspects its contents.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class EvaluateUnAssociatedMappingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The same array instance is later returned through Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' This check is what turns a recorded error into an exception at the point where
                ' the result is read.
                Me.RaiseExceptionIfNecessary
                ' An empty byte array passes the cast unchanged and returns with length zero.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result for the generic data call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The constructor does no work beyond storing state, so building the arguments cannot
            ' fail here.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Any thrown exception carries the original error as its InnerException,
                ' preserving the server-side or transport failure.
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Byte(); a Nothing element yields Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateVerifiedItem finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateVerifiedItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateVerifiedItemCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result; the contract is identical to the other Byte() variants.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateVerifiedItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only the reference is stored, so whoever built the arguments shares the array with
            ' every handler.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Reading Result when Cancelled is True throws InvalidOperationException even if
                ' element 0 holds valid bytes.
                Me.RaiseExceptionIfNecessary
                ' The array is returned by reference, so bytes changed by one handler are seen by
                ' another handler reading the same arguments.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateCorrectedItem finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateCorrectedItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCorrectedItemCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateCorrectedItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Element 0 of this array becomes Result once the failure check passes.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' No value is returned unless both Error is Nothing and Cancelled is False.
                Me.RaiseExceptionIfNecessary
                ' InvalidCastException results if element 0 is not a Byte array, for example a
                ' boxed Integer.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when CheckSteps finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckStepsCompletedEventHandler(ByVal sender As Object, ByVal e As CheckStepsCompletedEventArgs)

    ''' <summary>
    ''' Result is an Integer converted from element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class CheckStepsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array; conversion is deferred until Result is read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                ' A cancelled call throws here instead of returning a default 0.
                Me.RaiseExceptionIfNecessary
                ' A boxed Short 12 widens to 12, and a string such as "abc" that cannot be parsed
                ' raises InvalidCastException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetPrimaryFaxFormFields finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetPrimaryFaxFormFieldsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrimaryFaxFormFieldsCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result for this operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetPrimaryFaxFormFieldsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The stored array is not inspected until Result is read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Error is checked before Cancelled, so an error and a cancellation together yield
                ' TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                ' Cast without copying; a handler that needs a private copy must clone the array
                ' itself.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateParentAssociationItem finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateParentAssociationItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateParentAssociationItemCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result, the same contract as its neighbours.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateParentAssociationItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array reference for later reads.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Rethrows a recorded failure so that it appears where the result is consumed.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element returns Nothing, so a handler should check for Nothing before
                ' reading Length.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateProformaAssociationItem finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateProformaAssociationItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProformaAssociationItemCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result returned by reference.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateProformaAssociationItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array's first element is the payload; any other elements are ignored.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' A cancelled or failed call throws here, and the cast below does not run.
                Me.RaiseExceptionIfNecessary
                ' CType on a Byte() element returns it unchanged, so two reads are
                ' reference-equal.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateTaxParentAssociationItem finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateTaxParentAssociationItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTaxParentAssociationItemCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateTaxParentAssociationItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Holding the reference lets the payload be handed over without duplication.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' The exception type tells the two cases apart: TargetInvocationException for a
                ' failure, InvalidOperationException for a cancellation.
                Me.RaiseExceptionIfNecessary
                ' An element of any type other than Byte() raises InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateSupercededItem finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateSupercededItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSupercededItemCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result, read through the standard getter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateSupercededItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as supplied, with no length check.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' This check makes Result unusable after a failure, so a handler must read Error
                ' to learn what went wrong.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0; a zero-length array and Nothing are passed through as
                ' distinct values.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateDuplicateItem finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateDuplicateItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDuplicateItemCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateDuplicateItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Shares the array with the code that created these arguments.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' A handler that catches TargetInvocationException can reach the original error
                ' through InnerException.
                Me.RaiseExceptionIfNecessary
                ' Cast to Byte() by reference; no copy is taken.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetEngFormEdit finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetEngFormEditCompletedEventHandler(ByVal sender As Object, ByVal e As GetEngFormEditCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result for this operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetEngFormEditCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The stored array supplies the value for every later read of Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Reading Result before checking Cancelled risks InvalidOperationException when
                ' the call was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns the stored array unchanged, or Nothing when element 0 is Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateEngFormEdit finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateEngFormEditCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateEngFormEditCompletedEventArgs)

    ''' <summary>
    ''' Result is a String converted from element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateEngFormEditCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Conversion is deferred to Result, so an unconvertible value fails only when it is
            ' read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' A failed call throws here, so the String below is never derived from an
                ' incomplete result.
                Me.RaiseExceptionIfNecessary
                ' A boxed Integer 0 converts to "0" and a Nothing element stays Nothing, so "0"
                ' and Nothing are distinct outcomes.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetTaxSoftwareForms finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetTaxSoftwareFormsCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaxSoftwareFormsCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetTaxSoftwareFormsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is stored without validation.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws for a failure or a cancellation before touching the results array.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as Byte() by reference; other element types raise
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetEngFormAdd finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetEngFormAddCompletedEventHandler(ByVal sender As Object, ByVal e As GetEngFormAddCompletedEventArgs)

    ''' <summary>
    ''' Byte-array result, the same contract as the rest.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetEngFormAddCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the results array as the payload source.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' The failure check guards the cast that follows.
                Me.RaiseExceptionIfNecessary
                ' Two reads return the same array object; a handler that edits it affects later
                ' readers.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateEngFormAdd finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateEngFormAddCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateEngFormAddCompletedEventArgs)

    ''' <summary>
    ''' Result is a DataSet, as in the first arguments class in this namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateEngFormAddCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The DataSet, if present, sits at index 0 and is not copied.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A failed call throws before any DataSet is handed over.
                Me.RaiseExceptionIfNecessary
                ' Returns the same DataSet instance that was stored, so row changes made by one
                ' handler are visible to another.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when DeleteEngForm finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub DeleteEngFormCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteEngFormCompletedEventArgs)

    ''' <summary>
    ''' String-valued result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class DeleteEngFormCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as given, and its first element is converted on read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Cancellation raises InvalidOperationException here, so handlers should check
                ' Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' A boxed Boolean True converts to "True"; a Nothing element stays Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when UpdateVerificationOption finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateVerificationOptionCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateVerificationOptionCompletedEventArgs)

    ''' <summary>
    ''' String result converted from element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class UpdateVerificationOptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference; its contents are read only through Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Rethrows failure or cancellation before any conversion takes place.
                Me.RaiseExceptionIfNecessary
                ' A String element passes through unchanged, including an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Callback signature used when GetCurrentEngagementStatus finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetCurrentEngagementStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentEngagementStatusCompletedEventArgs)

    ''' <summary>
    ''' String result, read with the same check-then-convert order as the other String variants.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetCurrentEngagementStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the results array for the getter below.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Every read repeats this check, since nothing is cached between reads.
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to String; an empty array raises IndexOutOfRangeException
                ' here after the check passes.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace

Namespace AddImages

    ''' <summary>
    ''' Handler signature that takes the sender and an AddImagesValidityCompletedEventArgs; any Sub
    ''' with these two parameters can be attached with AddressOf.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddImagesValidityCompletedEventHandler(ByVal sender As Object, ByVal e As AddImagesValidityCompletedEventArgs)

    ''' <summary>
    ''' Receives the sender and an AddWorksheetCompletedEventArgs when the matching call reports
    ''' completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AddWorksheetCompletedEventHandler(ByVal sender As Object, ByVal e As AddWorksheetCompletedEventArgs)

    ''' <summary>
    ''' Signature for code that handles the completion of CheckJobsStatus, with its own arguments
    ''' type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckJobsStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckJobsStatusCompletedEventArgs)

    ''' <summary>
    ''' The second parameter is typed as CheckResubmitValidityCompletedEventArgs, so a handler built
    ''' for another operation cannot be attached.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CheckResubmitValidityCompletedEventHandler(ByVal sender As Object, ByVal e As CheckResubmitValidityCompletedEventArgs)

    ''' <summary>
    ''' Handler shape for the CompareGUID completion, taking the sender plus a typed arguments
    ''' object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CompareGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As CompareGUIDCompletedEventArgs)

    ''' <summary>
    ''' Completion handler signature for CreatePagesAndThumbnail.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CreatePagesAndThumbnailCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePagesAndThumbnailCompletedEventArgs)

    ''' <summary>
    ''' Takes the sender and a GetNoofPagesCompletedEventArgs; the name is used as it stands.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetNoofPagesCompletedEventHandler(ByVal sender As Object, ByVal e As GetNoofPagesCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for GetProcessedby completion, with a sender and a typed arguments object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetProcessedbyCompletedEventHandler(ByVal sender As Object, ByVal e As GetProcessedbyCompletedEventArgs)

    ''' <summary>
    ''' Completion handler taking a GetPublicationDataCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetPublicationDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPublicationDataCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for the GetTemplateData completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetTemplateDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetTemplateDataCompletedEventArgs)

    ''' <summary>
    ''' Receives the sender and a ResubmitProcessCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ResubmitProcessCompletedEventHandler(ByVal sender As Object, ByVal e As ResubmitProcessCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for SubmitEngagement completion; several handlers can be combined into one
    ''' delegate, and each is invoked in turn.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SubmitEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As SubmitEngagementCompletedEventArgs)

    ''' <summary>
    ''' Completion handler signature for TotalPagesAddedBinder, taking the sender and its typed
    ''' arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub TotalPagesAddedBinderCompletedEventHandler(ByVal sender As Object, ByVal e As TotalPagesAddedBinderCompletedEventArgs)
End Namespace
