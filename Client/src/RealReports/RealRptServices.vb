' Defines, for each asynchronous call of a report web service client, a completion delegate and an
' AsyncCompletedEventArgs subclass that carries that call's outcome to the handlers. Each args
' class keeps the raw Object array of return values passed to its Friend constructor and forwards
' the error, cancelled flag and user state to the base class. Its read-only properties pull typed
' values out of that array by position: index 0 for Result, and index 1 for bIsCompress where that
' property exists. Every property first calls RaiseExceptionIfNecessary, so a handler must check
' Error and Cancelled before reading results, or the read throws.
Option Strict Off
Option Explicit On

Namespace RealReports
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub MarginInfoRequestCompletedEventHandler(ByVal sender As Object, ByVal e As MarginInfoRequestCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class MarginInfoRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Positional return values: Result reads slot 0, so a successful call must supply an array
        ''' with at least one element, or the getter throws IndexOutOfRangeException.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to code in this assembly, so handlers outside it can only
        ''' receive instances built here through MarginInfoRequestCompletedEventHandler.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps exception, cancelled and userState and exposes them as Error,
            ' Cancelled and UserState; RaiseExceptionIfNecessary later consults the first two.
            MyBase.New(exception, cancelled, userState)
            ' Stores the caller's array reference, not a copy, so later changes the caller makes
            ' to that array show up through Result.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Checks Error first and throws a TargetInvocationException wrapping it when it is
                ' set, then throws InvalidOperationException if the call was cancelled; only a
                ' successful completion reaches the return.
                Me.RaiseExceptionIfNecessary()
                ' CType from Object to Byte() is a reference cast here: a Nothing slot yields
                ' Nothing, and a slot holding any other type raises InvalidCastException.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub HoldingRequestCompletedEventHandler(ByVal sender As Object, ByVal e As HoldingRequestCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class HoldingRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Two slots are expected for this call: the byte payload at index 0 and the bIsCompress
        ''' Boolean at index 1, both read from this same array.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Nothing here validates the array's length or element types; a mismatch surfaces only
        ''' when a property is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Reading this before checking Error rethrows the service failure wrapped in
                ' TargetInvocationException, with the original exception in its InnerException.
                Me.RaiseExceptionIfNecessary()
                ' Result and bIsCompress read the shared array independently, so either can be
                ' read without the other; neither caches or transforms the payload.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' bIsCompress repeats the same error check, so on a failed or cancelled call it
                ' throws instead of returning False.
                Me.RaiseExceptionIfNecessary()
                ' Converting Object to Boolean with CType turns a Nothing slot into False, while a
                ' one-element array throws IndexOutOfRangeException here even though Result
                ' succeeds.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub OrdersReportRequestCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersReportRequestCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class OrdersReportRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same two-slot layout as HoldingRequestCompletedEventArgs: payload first, bIsCompress
        ''' second.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' userState comes back unchanged through UserState, letting one handler shared by
        ''' overlapping OrdersReportRequest calls tell their completions apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' Example: with results = {bytes, True}, Result returns the bytes and this returns
                ' True; with {bytes, Nothing}, this returns False rather than throwing.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub OrdersReportRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersReportRequest_NewCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class OrdersReportRequest_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Kept as a separate class from OrdersReportRequestCompletedEventArgs despite the
        ''' identical layout, because each delegate names its own args type; the two are not
        ''' interchangeable in handler signatures.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Unlike Error, which can be read freely, this getter refuses to return data on
                ' failure; test e.Error Is Nothing and Not e.Cancelled first to avoid an exception
                ' inside the handler.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' Option Strict Off at the top of this file allows implicit narrowing conversions
                ' within it, but these getters use explicit CType, so their conversion rules are
                ' the same under either setting.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub TradesReportRequestCompletedEventHandler(ByVal sender As Object, ByVal e As TradesReportRequestCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class TradesReportRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Set once at construction and never reassigned, since no setter exists; the getters below
        ''' are its only readers.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only the array is kept in this class; reading the outcome of the call itself goes
            ' through the base-class Error and Cancelled properties.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Cancelled matters only when Error is Nothing: if both are set, the failure wins
                ' and TargetInvocationException is thrown.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' The Boolean conversion also accepts values such as the string "True" or a
                ' nonzero number in slot 1, following the Visual Basic conversion rules rather
                ' than requiring a boxed Boolean.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub TradesReportRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As TradesReportRequest_NewCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class TradesReportRequest_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' With no copy and no check, a Nothing results array still constructs fine, and the
            ' first property read then fails with NullReferenceException once the error checks
            ' pass.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' Index 1 is fixed by position, not by name; a payload in a different order would
                ' make this cast fail or read the wrong value.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub TickDataRequestCompletedEventHandler(ByVal sender As Object, ByVal e As TickDataRequestCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class TickDataRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The same results, exception, cancelled and userState order is used by every
            ' constructor in this file, so swapping arguments at a call site would go unnoticed
            ' until a property is read.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Example: a successful call with results = {New Byte(9) {}, False} returns a
                ' ten-byte array here and False from bIsCompress; the same array with Cancelled =
                ' True and no Error makes both getters throw InvalidOperationException.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub AvailableMarginCompletedEventHandler(ByVal sender As Object, ByVal e As AvailableMarginCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class AvailableMarginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Only one slot is read for this call, and it holds a DataSet rather than bytes; there is
        ''' no bIsCompress here.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' The cast succeeds for a DataSet or any subclass of it, so a typed DataSet stored
                ' in slot 0 comes back typed as its base class.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub AvailableMargin_NewCompletedEventHandler(ByVal sender As Object, ByVal e As AvailableMargin_NewCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class AvailableMargin_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The _New variant returns Byte() in slot 0 where AvailableMarginCompletedEventArgs
        ''' returns a DataSet, so handlers for the two calls cannot share result-handling code
        ''' unchanged.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' No second slot is read, so extra elements in a longer results array are accepted
                ' and ignored.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetScripDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetScripDetailCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetScripDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Single-slot layout holding a String.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType from Object to String returns Nothing for a Nothing slot and converts a
                ' boxed primitive such as a number to its text, instead of rejecting it as the
                ' Byte() casts do.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetScripDetailNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetScripDetailNewCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetScripDetailNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same single-string layout as GetScripDetailCompletedEventArgs; only the class identity
        ''' differs, matching its own delegate.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The string is taken from the stored array at each read, so two reads of Result
                ' return the same value only while slot 0 is unchanged.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetScripDetailNew1CompletedEventHandler(ByVal sender As Object, ByVal e As GetScripDetailNew1CompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetScripDetailNew1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as-is and the string is not extracted until Result is read, so a
            ' bad slot type surfaces at read time rather than here.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Example: results = {"abc"} with no error returns "abc"; an empty array with no
                ' error throws IndexOutOfRangeException on this line.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub EODRequestCompletedEventHandler(ByVal sender As Object, ByVal e As EODRequestCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class EODRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Two-slot layout again; Result and bIsCompress always describe the same completion
        ''' because both read this one array.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Returning the stored array itself means a handler that modifies the returned
                ' bytes changes what later reads of Result see.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' Like Result, this throws on failure, so code that only wants the flag still
                ' needs the Error and Cancelled checks first.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetLastIntraDayChartCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastIntraDayChartCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetLastIntraDayChartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Without a Try block around this read, a service failure becomes an exception
                ' thrown from inside the completion handler.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetLastIntraDayChartNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastIntraDayChartNewCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetLastIntraDayChartNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same byte-and-flag layout as GetLastIntraDayChartCompletedEventArgs, kept as its own
        ''' type for its own delegate.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' A results array of length one passes the Result read but fails here with
                ' IndexOutOfRangeException.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub OrderRequestForAllClientCompletedEventHandler(ByVal sender As Object, ByVal e As OrderRequestForAllClientCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class OrderRequestForAllClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Payload at index 0, bIsCompress at index 1, with no length check at construction.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Returns Nothing when slot 0 holds Nothing, so a handler that goes straight to
                ' the array's Length needs its own Nothing check.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub TradeReqForAllClientCompletedEventHandler(ByVal sender As Object, ByVal e As TradeReqForAllClientCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class TradeReqForAllClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Another byte-and-flag layout; the getters below index this array directly without bounds
        ''' checks.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' A slot that holds a string which Visual Basic cannot read as a Boolean raises
                ' InvalidCastException here, after the error checks have passed.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub TradeReqForAllClient_NewCompletedEventHandler(ByVal sender As Object, ByVal e As TradeReqForAllClient_NewCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class TradeReqForAllClient_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Layout matches TradeReqForAllClientCompletedEventArgs; the _New suffix gives a separate
        ''' type for a separate delegate, not a different payload shape.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' Cancellation is tested on every read, so a handler gets the same
                ' InvalidOperationException from this getter as from Result.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetOrderInformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrderInformationCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetOrderInformationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        '''<remarks/>
        Private results() As Object

        '''<remarks/>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Unlike the two-slot classes above, this one exposes only slot 0; any second value in
            ' the array is never read.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub


        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' With Error set, this throws before touching the array, so even an empty results
                ' array is harmless on the failure path.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetOrderInformationNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrderInformationNewCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetOrderInformationNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        '''<remarks/>
        Private results() As Object

        '''<remarks/>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Forwards the three completion values to the base class before the array is stored;
            ' properties are read only after construction finishes, so this order has no visible
            ' effect.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub


        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Same byte-only contract as GetOrderInformationCompletedEventArgs: Nothing stays
                ' Nothing, any non-array type raises InvalidCastException.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetTradeConfirmationCompletedEventHandler(ByVal sender As Object, ByVal e As GetTradeConfirmationCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetTradeConfirmationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        '''<remarks/>
        Private results() As Object

        '''<remarks/>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Single byte slot; the base class holds the rest of the completion state.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub


        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Example: results = {New Byte() {}} on success returns an empty, non-Nothing
                ' array, which is distinct from a Nothing slot.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetOrderConfirmationForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrderConfirmationForMobileCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetOrderConfirmationForMobileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        '''<remarks/>
        Private results() As Object

        '''<remarks/>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Stores the array reference as given, with the same shared-reference effect as the
            ' other constructors.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub


        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Reads slot 0 only after RaiseExceptionIfNecessary passes, matching every other
                ' Result getter in this namespace.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetVSAT_BlockRequestCompletedEventHandler(ByVal sender As Object, ByVal e As GetVSAT_BlockRequestCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class GetVSAT_BlockRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        '''<remarks/>
        Private results() As Object

        '''<remarks/>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Unlike most calls here, this one carries a String result rather than bytes, in the
            ' same single-slot form as GetScripDetailCompletedEventArgs.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub


        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Last of the positional getters: on success it converts slot 0 to String, giving
                ' Nothing for a Nothing slot and the text form of a boxed primitive.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
End Namespace
