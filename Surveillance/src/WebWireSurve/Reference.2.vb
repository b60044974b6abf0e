' Option Strict Off permits the late-bound conversions from Object used in the Result getters
' below. Declares event-handler delegates and their matching completion-argument classes for the
' asynchronous calls of a web service client, plus one enum the service exchanges in XML. Each
' argument class wraps the raw results array of a finished call together with the error,
' cancellation flag and caller state taken by its base AsyncCompletedEventArgs. A handler receives
' the sender and one of these objects, and reading Result first rethrows any stored failure before
' casting the first array slot to the call's return type. Only code in the same assembly can build
' these objects, because every constructor is Friend.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebWireSurve
    
    ''' <summary>
    ''' Every delegate here has the same two-argument shape, an Object sender plus a typed
    ''' completion object, so a handler written for one operation cannot be attached to another
    ''' operation's event without changing its second parameter type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub FnooutStandingCompletedEventHandler(ByVal sender As Object, ByVal e As FnooutStandingCompletedEventArgs)
    
    ''' <summary>
    ''' The "New" variants pair with their own argument types, so switching a caller from an
    ''' operation to its New counterpart means changing the handler signature too.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub FnooutStandingNewCompletedEventHandler(ByVal sender As Object, ByVal e As FnooutStandingNewCompletedEventArgs)
    
    ''' <summary>
    ''' A handler for this operation should inspect e.Error and e.Cancelled before relying on any
    ''' result the argument type exposes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CheckIWINLoginCompletedEventHandler(ByVal sender As Object, ByVal e As CheckIWINLoginCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetCashPLSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetCashPLSummaryNew1CompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryNew1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetCashPLSummaryNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetFOPLSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetFOPLSummaryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetFOPLSummaryNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetFOPLSummaryNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetHoldLocalNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetHoldLocalNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetTradeLocalNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetTradeLocalNewCompletedEventArgs)
    
    ''' <summary>
    ''' Like the others, this delegate only fixes the signature; it carries no logic, and invoking
    ''' it with a Nothing argument passes Nothing straight through to the handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub BodrahvttCompletedEventHandler(ByVal sender As Object, ByVal e As BodrahvttCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub BodrahvttNewCompletedEventHandler(ByVal sender As Object, ByVal e As BodrahvttNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CheckBlockSellCompletedEventHandler(ByVal sender As Object, ByVal e As CheckBlockSellCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CheckBlockSellNewCompletedEventHandler(ByVal sender As Object, ByVal e As CheckBlockSellNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetClientDPDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientDPDetailCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetBirthDayCompletedEventHandler(ByVal sender As Object, ByVal e As GetBirthDayCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetClientsLocalSingleNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientsLocalSingleNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetDateTimeCompletedEventHandler(ByVal sender As Object, ByVal e As GetDateTimeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetShortClientsCompletedEventHandler(ByVal sender As Object, ByVal e As GetShortClientsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetShortClientsHoldCompletedEventHandler(ByVal sender As Object, ByVal e As GetShortClientsHoldCompletedEventArgs)
    
    ''' <summary>
    ''' The Wire-prefixed delegates follow the same sender-plus-typed-args pattern as the rest and
    ''' differ only in the argument class they name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WireBODCompletedEventHandler(ByVal sender As Object, ByVal e As WireBODCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WireHoldingCompletedEventHandler(ByVal sender As Object, ByVal e As WireHoldingCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WireHoldingFNOCompletedEventHandler(ByVal sender As Object, ByVal e As WireHoldingFNOCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WireUndlvCompletedEventHandler(ByVal sender As Object, ByVal e As WireUndlvCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WIRELoadValidClientCompletedEventHandler(ByVal sender As Object, ByVal e As WIRELoadValidClientCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WIRECheckValidClientCompletedEventHandler(ByVal sender As Object, ByVal e As WIRECheckValidClientCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WIRELmtStatCompletedEventHandler(ByVal sender As Object, ByVal e As WIRELmtStatCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WIREGetAllRequestsCompletedEventHandler(ByVal sender As Object, ByVal e As WIREGetAllRequestsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WIRERealTimeCompletedEventHandler(ByVal sender As Object, ByVal e As WIRERealTimeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WIREBrokerageInfoCompletedEventHandler(ByVal sender As Object, ByVal e As WIREBrokerageInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub WIREContactInfoCompletedEventHandler(ByVal sender As Object, ByVal e As WIREContactInfoCompletedEventArgs)
    
    ''' <summary>
    ''' A handler attached through this delegate runs with whatever sender the raising code
    ''' supplies, so it should not assume sender is a particular client type without checking.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ZeroTerminalRequestCompletedEventHandler(ByVal sender As Object, ByVal e As ZeroTerminalRequestCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiCheckNewIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiCheckNewIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiCheckNewIdNewCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiCheckNewIdNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiValidateEMPIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiValidateEMPIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiNewClientIDCheckNewCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiNewClientIDCheckNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiNewClientIDCheckNewFinalCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiNewClientIDCheckNewFinalCompletedEventArgs)
    
    ''' <summary>
    ''' This is the first delegate in the file whose argument class appears alongside it; the class
    ''' below shows the layout every argument class in this namespace shares.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of the ClientActi call, exposing its first returned value as a Boolean
    ''' once any error or cancellation has been raised to the reader.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw return values of the finished call in order; only slot 0 is read, so any
        ''' extra slots are kept but never exposed.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope limits construction to code inside this assembly, which is expected to pass
        ''' the results array together with the failure and cancellation state of the same call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores exception, cancelled and userState, which later drive both the
            ' Error and Cancelled properties and the check made by RaiseExceptionIfNecessary.
            MyBase.New(exception, cancelled, userState)
            ' Only the array reference is kept, so later writes to that array by the creator would
            ' change what Result returns.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' When Error is set this throws a TargetInvocationException wrapping it, and when
                ' Cancelled is True it throws InvalidOperationException, so Result is never read
                ' from a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off, a Nothing in slot 0 converts to False rather than
                ' throwing, so a missing value looks like a negative answer; a Nothing or empty
                ' results array throws instead.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Raised for the ClientActiClientIDNew operation, whose argument class below also reports a
    ''' Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiClientIDNewCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiClientIDNewCompletedEventArgs)
    
    ''' <summary>
    ''' Same layout as the previous argument class; Result yields the first returned value as a
    ''' Boolean after the failure check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiClientIDNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 of this array is the only value the class reads.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Callers inside the assembly supply the outcome of one finished call; the base class
        ''' keeps the error, cancel flag and user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Reading Result after an error or cancellation throws here, so handlers that only
                ' want to log a failure should read e.Error instead of Result.
                Me.RaiseExceptionIfNecessary
                ' A stored string such as "True" is converted by VB's late-bound rules under
                ' Option Strict Off, whereas a value that cannot be converted throws
                ' InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiNewClientIDCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiNewClientIDCompletedEventArgs)
    
    ''' <summary>
    ''' Unlike the Boolean variants, this argument class hands back the first returned value as a
    ''' String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiNewClientIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Keeps the returned values so the String result can be cast on demand at each read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Constructed only inside this assembly from the results, exception, cancellation flag and
        ''' caller state of a single call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' The error and cancellation check runs on every read of Result, not just the
                ' first one.
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 comes back as Nothing, not an empty string, so callers
                ' comparing the result should allow for both.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiNewClientIDNewCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiNewClientIDNewCompletedEventArgs)
    
    ''' <summary>
    ''' Result is exposed as a String, like ClientActiNewClientIDCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiNewClientIDNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Keeps the returned values in call order; only the first is used.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The Friend constructor keeps these objects from being built outside this assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws instead of returning when the call failed or was cancelled, which keeps a
                ' stale or partial value from reaching the handler.
                Me.RaiseExceptionIfNecessary
                ' Non-string values in slot 0 are converted by late binding, for example a boxed
                ' Integer 42 becomes "42".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The three validatePAN delegates and the ClientActiData delegate that follow have the same
    ''' signature shape and differ only in argument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiDBvalidatePANCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDBvalidatePANCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiDBvalidatePANNewCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDBvalidatePANNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiDBvalidatePANByDefaultCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDBvalidatePANByDefaultCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiDataCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDataCompletedEventArgs)
    
    ''' <summary>
    ''' Exposes the first returned value as a byte array, so the handler receives raw bytes and must
    ''' interpret them itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the results array whose slot 0 is expected to contain a Byte() or Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Takes the outcome of one finished call; the base constructor keeps exception, cancelled
        ''' and userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Reading Result for a failed call throws rather than returning an empty array, so
                ' length checks alone do not detect failure.
                Me.RaiseExceptionIfNecessary
                ' The cast returns the same array instance on each read, so a handler that edits
                ' the bytes changes what later handlers see.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiDataNewCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDataNewCompletedEventArgs)
    
    ''' <summary>
    ''' Same byte-array result shape as ClientActiDataCompletedEventArgs, paired with the New
    ''' variant of that operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiDataNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 is expected to be a Byte() or Nothing; any other type fails the cast when Result
        ''' is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The Friend constructor keeps creation within this assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Failures and cancellations throw here before the array is touched.
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 is returned as Nothing, so handlers should test for it
                ' before reading Length.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub validateformnoCompletedEventHandler(ByVal sender As Object, ByVal e As validateformnoCompletedEventArgs)
    
    ''' <summary>
    ''' Reports the first returned value of validateformno as an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class validateformnoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the returned values; only index 0 is converted.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built inside this assembly with the call's results and completion state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' The exception check comes first so that a failed call does not surface as a
                ' numeric value.
                Me.RaiseExceptionIfNecessary
                ' Under Option Strict Off a Nothing in slot 0 converts to 0, and a numeric string
                ' such as "7" converts to 7, while a value out of Integer range throws
                ' OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiCheckIdInAllSegmentCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiCheckIdInAllSegmentCompletedEventArgs)
    
    ''' <summary>
    ''' Returns the first value of ClientActiCheckIdInAllSegment as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiCheckIdInAllSegmentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Keeps the results array as passed, without copying it.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base class receives exception, cancelled and userState and exposes them as Error,
        ''' Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws when the call ended in an error or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is cast to String; Nothing stays Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiIsClientIDPresentCommCurrCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiIsClientIDPresentCommCurrCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the String answer of ClientActiIsClientIDPresentCommCurr in slot 0 of its results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiIsClientIDPresentCommCurrCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results in return order from the finished call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor; the caller must pass the results array even on failure, since a
        ''' Nothing array only fails later when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same guard as the other argument classes: errors and cancellations throw instead
                ' of returning.
                Me.RaiseExceptionIfNecessary
                ' Returns the first result cast to String.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActiData_23CompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiData_23CompletedEventArgs)
    
    ''' <summary>
    ''' Another byte-array result, paired with ClientActiData_23.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActiData_23CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 should hold a Byte() or Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Constructed only by code in this assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The failure check runs before the byte array is handed out.
                Me.RaiseExceptionIfNecessary
                ' Hands back the stored array reference, not a copy.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActi_GetRmEmpIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActi_GetRmEmpIdCompletedEventArgs)
    
    ''' <summary>
    ''' Reports a Boolean in slot 0 of the ClientActi_GetRmEmpId results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActi_GetRmEmpIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the first element of this array is exposed.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the finished call's results and passes completion state to the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for an error or cancellation before converting the value.
                Me.RaiseExceptionIfNecessary
                ' A Nothing value converts to False, so an empty reply cannot be told apart from a
                ' False answer here.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ClientActi_GetEmpEmailIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActi_GetEmpEmailIdCompletedEventArgs)
    
    ''' <summary>
    ''' Exposes the first returned value of ClientActi_GetEmpEmailId as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientActi_GetEmpEmailIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the returned values from the call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor taking the results and completion state of one call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result rethrows stored failures and reports cancellation as an
                ' exception.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 comes back as Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CheckExistClintEmailIdOrMobileNOCompletedEventHandler(ByVal sender As Object, ByVal e As CheckExistClintEmailIdOrMobileNOCompletedEventArgs)
    
    ''' <summary>
    ''' Returns a System.Data.DataSet, the only argument class here whose result is a whole tabular
    ''' structure.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckExistClintEmailIdOrMobileNOCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 is expected to be a DataSet or Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built inside this assembly from one call's results and completion state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws before the DataSet is returned when the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Each read returns the same DataSet instance, so table or row edits by one
                ' handler are visible to every later reader of this Result.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' XmlSerializer writes these members by their names in the XML namespace given here, so
    ''' renaming a member changes the wire value and breaks exchange with the service; the implicit
    ''' numbers are NONE=0, InternetLocal=1, InternetPublic=2 and VSAT=3.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://backoffice.example/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1")>  _
    Public Enum ClientConnectionTypes
        
        '''<remarks/>
        NONE
        
        '''<remarks/>
        InternetLocal
        
        '''<remarks/>
        InternetPublic
        
        '''<remarks/>
        VSAT
    End Enum
End Namespace
