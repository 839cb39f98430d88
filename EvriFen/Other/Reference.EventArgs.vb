' Defines, for each asynchronous web-service operation, a completion callback delegate and an
' event-arguments class that carries the operation's outcome to subscribers. Code in the same
' assembly builds each arguments object from four things: the raw results array, any exception,
' the cancelled flag and the caller's state token. The base AsyncCompletedEventArgs keeps the
' error, the cancellation flag and the state. Reading Result first calls
' RaiseExceptionIfNecessary, so a failed or cancelled call shows up as an exception at that point
' rather than as a wrong value. Only after that check is element 0 of the array converted to the
' operation's return type. The classes share no state; each instance keeps only the array
' reference it was given.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Other
    
    ''' <summary>
    ''' Callback signature used when GetVersionsFromServer finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetVersionsFromServerCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionsFromServerCompletedEventArgs)

    ''' <summary>
    ''' Event data for the GetVersionsFromServer completion. DebuggerStepThrough keeps the debugger
    ''' from stepping into its members. DesignerCategory("code") makes the editor open the file as
    ''' code rather than as a designer surface.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetVersionsFromServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the operation's return values in position order, and only element 0 is ever read.
        ''' The array must have at least one element before Result is read, or an
        ''' IndexOutOfRangeException follows; a Nothing array gives a NullReferenceException
        ''' instead.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope limits construction to code in this assembly, so subscribers only receive
        ''' instances and never build them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class records exception, cancelled and userState. These back the Error,
            ' Cancelled and UserState properties and decide what RaiseExceptionIfNecessary does.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array reference itself, not a copy, so later writes to that array
            ' by its owner show through Result.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the operation's String() result, and is valid to read only after a successful,
        ''' uncancelled completion.
        ''' </summary>
        Public ReadOnly Property Result() As String()
            Get
                ' Throws before any read when the call failed or was cancelled. With Error set it
                ' raises TargetInvocationException wrapping that error, and with Cancelled set it
                ' raises InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' Array cast: a String() in element 0 is returned as is and Nothing yields
                ' Nothing. Any other type throws InvalidCastException.
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetExcelVersionInfo finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetExcelVersionInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetExcelVersionInfoCompletedEventArgs)

    ''' <summary>
    ''' Event data for GetExcelVersionInfo, built and read the same way as the other argument
    ''' classes here; only the result type differs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExcelVersionInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The DataSet returned is the very reference held in element 0. Edits a handler makes to
        ''' its tables are seen by every other holder of that reference.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A handler that tests e.Error and e.Cancelled first can avoid this throw. Reading
                ' Result without that test turns a failed request into an exception inside the
                ' handler.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing gives Nothing and a DataSet or subclass passes through.
                ' Anything else throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when InsertExcelSheets finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub InsertExcelSheetsCompletedEventHandler(ByVal sender As Object, ByVal e As InsertExcelSheetsCompletedEventArgs)

    ''' <summary>
    ''' Event data for InsertExcelSheets, whose single result is a Boolean.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertExcelSheetsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Because this runs first, a cancelled insert never reaches the conversion below,
                ' so a cancellation cannot be mistaken for a False result.
                Me.RaiseExceptionIfNecessary
                ' Uses VB's Boolean conversion from Object. A boxed Boolean is returned unchanged
                ' and Nothing becomes False. A boxed Integer 0 becomes False and 5 becomes True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateNoOfpages finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateNoOfpagesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateNoOfpagesCompletedEventArgs)

    ''' <summary>
    ''' Event data for UpdateNoOfpages, whose result is an Integer.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateNoOfpagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Like every results field in these classes, it is set once in the constructor and never
        ''' replaced.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' An error or cancellation stops the read here, before the Integer conversion
                ' could turn a missing value into 0.
                Me.RaiseExceptionIfNecessary
                ' Integer conversion from Object: a boxed Integer passes through and Nothing
                ' becomes 0. A boxed Double is rounded to even, so 2.5 gives 2 and 3.5 gives 4. A
                ' value outside Integer range throws OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetExcelFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetExcelFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetExcelFileCompletedEventArgs)

    ''' <summary>
    ''' Event data for GetExcelFile, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExcelFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The Byte() handed out is the array object held in element 0. A handler that changes its
        ''' bytes changes what every later read of Result returns.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing, so check for Nothing before reading Length. An element of
                ' another type throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateExcelFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateExcelFileCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateExcelFileCompletedEventArgs)

    ''' <summary>
    ''' Event data for UpdateExcelFile, whose result is a Boolean.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateExcelFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The four arguments are passed by position, so their order matters. userState is the
        ''' token supplied when the call was started, and it comes back unchanged through UserState
        ''' so a handler can match the completion to its request.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' With results(0) set to Nothing the handler sees False, the same as an explicit
                ' False, so those two cases cannot be told apart through Result.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetConfigDataFromServer finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetConfigDataFromServerCompletedEventHandler(ByVal sender As Object, ByVal e As GetConfigDataFromServerCompletedEventArgs)

    ''' <summary>
    ''' Event data for GetConfigDataFromServer, whose result is a String array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetConfigDataFromServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the exception and cancellation flag through the base class before the results, so
        ''' Error and Cancelled are already set by the time anyone can read Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' A plain String in element 0 is not wrapped into a one-element array; the cast
                ' throws InvalidCastException instead.
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateConfigFile finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateConfigFileCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateConfigFileCompletedEventArgs)

    ''' <summary>
    ''' Event data for UpdateConfigFile, whose result is a single String.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateConfigFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Raises the stored failure before the String conversion runs, so a Nothing result
                ' here means the service itself returned nothing.
                Me.RaiseExceptionIfNecessary
                ' String conversion from Object: a String passes through and Nothing stays
                ' Nothing. Other values are formatted, so a boxed Integer 42 reads as "42" and a
                ' boxed True reads as "True".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when ConvertFileInBytes finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ConvertFileInBytesCompletedEventHandler(ByVal sender As Object, ByVal e As ConvertFileInBytesCompletedEventArgs)

    ''' <summary>
    ''' Event data for ConvertFileInBytes, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ConvertFileInBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only element 0 is read; any further elements in the array are ignored by this class.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the same array each time, not a fresh copy. An empty array is returned
                ' as is, with Length 0.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when ConvertLeadsheetInBytes finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ConvertLeadsheetInBytesCompletedEventHandler(ByVal sender As Object, ByVal e As ConvertLeadsheetInBytesCompletedEventArgs)

    ''' <summary>
    ''' Event data for ConvertLeadsheetInBytes, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ConvertLeadsheetInBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' If Error is set, the exception thrown is a TargetInvocationException, and the
                ' original failure is found in its InnerException.
                Me.RaiseExceptionIfNecessary
                ' A Byte() in element 0 passes through and Nothing stays Nothing; any other type
                ' throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when Login finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)

    ''' <summary>
    ''' Event data for Login, whose result is a Boolean.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Reading Result on a cancelled login throws InvalidOperationException rather than
                ' returning False.
                Me.RaiseExceptionIfNecessary
                ' A string in element 0 is parsed too: "True" gives True and "False" gives False.
                ' Text that is neither a Boolean nor a number throws InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when HelloWorld finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    ''' <summary>
    ''' Event data for HelloWorld, whose result is a String.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to String. For example, a boxed Double 1.5 becomes "1.5"
                ' under the current culture's formatting.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when CalculateOCR finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CalculateOCRCompletedEventHandler(ByVal sender As Object, ByVal e As CalculateOCRCompletedEventArgs)

    ''' <summary>
    ''' Event data for CalculateOCR, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CalculateOCRCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results array passed in is stored by reference. The code that raises the event
        ''' should not reuse or clear that array while handlers may still read Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Cast to Byte(): a mismatched element type, such as a String, throws
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when ValidPrint finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ValidPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ValidPrintCompletedEventArgs)

    ''' <summary>
    ''' Event data for ValidPrint, whose result is a String.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidPrintCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' The check runs on every read, so each access to Result on a failed call throws
                ' again.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a String; Nothing stays Nothing, so test with
                ' String.IsNullOrEmpty before using it.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when AutoSave finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub AutoSaveCompletedEventHandler(ByVal sender As Object, ByVal e As AutoSaveCompletedEventArgs)

    ''' <summary>
    ''' Event data for AutoSave, whose result is a Boolean.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AutoSaveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Boolean conversion from Object: a boxed Double 0.0 gives False and any nonzero
                ' number gives True. Nothing also gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateLSDMTDataCaching finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateLSDMTDataCachingCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateLSDMTDataCachingCompletedEventArgs)

    ''' <summary>
    ''' Event data for PopulateLSDMTDataCaching, whose result is a DataSet.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PopulateLSDMTDataCachingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Error takes precedence over Cancelled: if both are set, the thrown exception
                ' wraps the error.
                Me.RaiseExceptionIfNecessary
                ' Returns the DataSet reference from element 0. Nothing is returned as Nothing, so
                ' a handler should check before reading Tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetWordVersionInfo finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetWordVersionInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetWordVersionInfoCompletedEventArgs)

    ''' <summary>
    ''' Event data for GetWordVersionInfo, whose result is a DataSet.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetWordVersionInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast without conversion: an element holding, for example, a DataTable
                ' instead of a DataSet throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when DownloadFilesFromServer finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub DownloadFilesFromServerCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadFilesFromServerCompletedEventArgs)

    ''' <summary>
    ''' Event data for DownloadFilesFromServer, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DownloadFilesFromServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Hands back the Byte() held in element 0 without copying it. A Nothing element
                ' gives Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when IsCompensationImportRequired finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub IsCompensationImportRequiredCompletedEventHandler(ByVal sender As Object, ByVal e As IsCompensationImportRequiredCompletedEventArgs)

    ''' <summary>
    ''' Event data for IsCompensationImportRequired, whose result is a Boolean.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsCompensationImportRequiredCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing converts to False, so an empty reply reads as "not required". The
                ' exception check above separates real failures from that case.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when IsTaxFormExist finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub IsTaxFormExistCompletedEventHandler(ByVal sender As Object, ByVal e As IsTaxFormExistCompletedEventArgs)

    ''' <summary>
    ''' Event data for IsTaxFormExist, whose result is an Integer.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsTaxFormExistCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Without this check, a failed call with no results would read as an
                ' IndexOutOfRangeException instead of the real error.
                Me.RaiseExceptionIfNecessary
                ' Integer conversion from Object: a boxed String "7" becomes 7, and Nothing
                ' becomes 0. A boxed Long 3000000000 is above Integer.MaxValue 2147483647 and
                ' throws OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when InsertCompensationDataInFormField finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub InsertCompensationDataInFormFieldCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCompensationDataInFormFieldCompletedEventArgs)

    ''' <summary>
    ''' Event data for InsertCompensationDataInFormField, whose result is a Boolean.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertCompensationDataInFormFieldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Boolean, where a boxed Boolean passes through unchanged
                ' and Nothing becomes False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateDorbeNorEngagementMasterDataStatus finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateDorbeNorEngagementMasterDataStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDorbeNorEngagementMasterDataStatusCompletedEventArgs)

    ''' <summary>
    ''' Completion data for UpdateDorbeNorEngagementMasterDataStatus, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDorbeNorEngagementMasterDataStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values; Result reads only element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Callable only from this assembly; it forwards exception, cancelled and userState to the
        ''' base class and keeps results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws TargetInvocationException for a failed call or InvalidOperationException
                ' for a cancelled one, before any value is read.
                Me.RaiseExceptionIfNecessary
                ' Boolean conversion: Nothing gives False and a boxed Integer 1 gives True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetDorbeNorEngagementEIN finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDorbeNorEngagementEINCompletedEventHandler(ByVal sender As Object, ByVal e As GetDorbeNorEngagementEINCompletedEventArgs)

    ''' <summary>
    ''' Completion data for GetDorbeNorEngagementEIN, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDorbeNorEngagementEINCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values; element 0 carries the byte array returned through Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference, so Result later reads whatever element 0 holds at that
            ' time.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Stops the read on failure or cancellation. The original error is in the thrown
                ' exception's InnerException.
                Me.RaiseExceptionIfNecessary
                ' Returns the Byte() from element 0 as is; Nothing stays Nothing and another type
                ' throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetDorbeNorEngagementSSN finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDorbeNorEngagementSSNCompletedEventHandler(ByVal sender As Object, ByVal e As GetDorbeNorEngagementSSNCompletedEventArgs)

    ''' <summary>
    ''' Completion data for GetDorbeNorEngagementSSN, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDorbeNorEngagementSSNCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values; element 0 carries the byte array returned through Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference without copying, in the same way as the other arguments
            ' classes.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws on a failed or cancelled call, so the byte array is only reachable after
                ' a successful completion.
                Me.RaiseExceptionIfNecessary
                ' Returns the same Byte() object on every read, so changes a handler makes to its
                ' bytes persist across reads.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateEngagementDorbeNorWorkPaper finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateEngagementDorbeNorWorkPaperCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateEngagementDorbeNorWorkPaperCompletedEventArgs)

    ''' <summary>
    ''' Completion data for UpdateEngagementDorbeNorWorkPaper, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateEngagementDorbeNorWorkPaperCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values; only element 0 is used.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Assigned once here and never changed afterwards.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' A handler that reads Result without checking e.Error first must be ready to
                ' catch TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 reads as False, and a boxed string "True" reads as True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateEngagementDorbeNorWorkPaperWithNewForm finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateEngagementDorbeNorWorkPaperWithNewFormCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateEngagementDorbeNorWorkPaperWithNewFormCompletedEventArgs)

    ''' <summary>
    ''' Completion data for UpdateEngagementDorbeNorWorkPaperWithNewForm, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateEngagementDorbeNorWorkPaperWithNewFormCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values; only element 0 is used.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is stored as passed; an empty array here makes any later read of
            ' Result throw IndexOutOfRangeException.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Raises the stored failure or cancellation before the conversion, so a returned
                ' False always comes from the reply itself.
                Me.RaiseExceptionIfNecessary
                ' Boolean conversion from Object: a boxed Integer 0 gives False and any nonzero
                ' Integer, such as -1, gives True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
