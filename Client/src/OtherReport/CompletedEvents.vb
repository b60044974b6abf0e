' Declares the typed callbacks raised when asynchronous service calls in this namespace finish,
' and argument classes that carry each call's outcome to those callbacks. Code in the same
' assembly builds an args object from the raw results array, any exception, the cancel flag and
' the caller's user state, then invokes the matching delegate. The handler reads Result, which
' first rethrows a recorded failure or cancellation and only then casts the first array element.
' Option Strict Off lets those Object-to-type casts compile as late-bound conversions.
Option Strict Off
Option Explicit On

Namespace OtherReport

    ' The Completed delegates and event-args classes this proxy's events and handlers name.

    Public Delegate Sub ZeroTerminalRequestCompletedEventHandler(ByVal sender As Object, ByVal e As ZeroTerminalRequestCompletedEventArgs)

    ''' <summary>
    ''' Each delegate here takes the raising object as sender and an args type named after the same
    ''' operation, so a handler can only be attached to the event whose Result type it expects.
    ''' </summary>
    Public Delegate Sub FnooutStandingCompletedEventHandler(ByVal sender As Object, ByVal e As FnooutStandingCompletedEventArgs)

    Public Delegate Sub FnooutStandingNewCompletedEventHandler(ByVal sender As Object, ByVal e As FnooutStandingNewCompletedEventArgs)

    Public Delegate Sub GetCashPLSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryCompletedEventArgs)

    Public Delegate Sub GetCashPLSummaryNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryNewCompletedEventArgs)

    Public Delegate Sub GetCashPLSummaryNew1CompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryNew1CompletedEventArgs)

    Public Delegate Sub GetFOPLSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetFOPLSummaryCompletedEventArgs)

    Public Delegate Sub GetFOPLSummaryNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetFOPLSummaryNewCompletedEventArgs)

    Public Delegate Sub GetClientDPDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientDPDetailCompletedEventArgs)

    Public Delegate Sub GetBirthDayCompletedEventHandler(ByVal sender As Object, ByVal e As GetBirthDayCompletedEventArgs)

    Public Delegate Sub GetDateTimeCompletedEventHandler(ByVal sender As Object, ByVal e As GetDateTimeCompletedEventArgs)

    Public Delegate Sub GetClientsLocalSingleNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientsLocalSingleNewCompletedEventArgs)

    Public Delegate Sub GetHoldLocalNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetHoldLocalNewCompletedEventArgs)

    Public Delegate Sub GetTradeLocalNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetTradeLocalNewCompletedEventArgs)

    Public Delegate Sub WireBODCompletedEventHandler(ByVal sender As Object, ByVal e As WireBODCompletedEventArgs)

    Public Delegate Sub WireHoldingCompletedEventHandler(ByVal sender As Object, ByVal e As WireHoldingCompletedEventArgs)

    Public Delegate Sub WireHoldingFNOCompletedEventHandler(ByVal sender As Object, ByVal e As WireHoldingFNOCompletedEventArgs)

    Public Delegate Sub WireUndlvCompletedEventHandler(ByVal sender As Object, ByVal e As WireUndlvCompletedEventArgs)

    Public Delegate Sub WIRELmtStatCompletedEventHandler(ByVal sender As Object, ByVal e As WIRELmtStatCompletedEventArgs)

    Public Delegate Sub GetShortClientsCompletedEventHandler(ByVal sender As Object, ByVal e As GetShortClientsCompletedEventArgs)

    Public Delegate Sub GetShortClientsHoldCompletedEventHandler(ByVal sender As Object, ByVal e As GetShortClientsHoldCompletedEventArgs)

    Public Delegate Sub WIRECheckValidClientCompletedEventHandler(ByVal sender As Object, ByVal e As WIRECheckValidClientCompletedEventArgs)

    Public Delegate Sub WIRELoadValidClientCompletedEventHandler(ByVal sender As Object, ByVal e As WIRELoadValidClientCompletedEventArgs)

    Public Delegate Sub WIREGetAllRequestsCompletedEventHandler(ByVal sender As Object, ByVal e As WIREGetAllRequestsCompletedEventArgs)

    Public Delegate Sub WIREContactInfoCompletedEventHandler(ByVal sender As Object, ByVal e As WIREContactInfoCompletedEventArgs)

    Public Delegate Sub WIREBrokerageInfoCompletedEventHandler(ByVal sender As Object, ByVal e As WIREBrokerageInfoCompletedEventArgs)

    Public Delegate Sub WIRERealTimeCompletedEventHandler(ByVal sender As Object, ByVal e As WIRERealTimeCompletedEventArgs)

    Public Delegate Sub ClientActiValidateEMPIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiValidateEMPIdCompletedEventArgs)

    Public Delegate Sub ClientActiDBvalidatePANCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDBvalidatePANCompletedEventArgs)

    Public Delegate Sub ClientActiNewClientIDCheckNewCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiNewClientIDCheckNewCompletedEventArgs)

    Public Delegate Sub ClientActiNewClientIDCheckCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiNewClientIDCheckCompletedEventArgs)

    Public Delegate Sub ClientActiNewClientIDCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiNewClientIDCompletedEventArgs)

    Public Delegate Sub ClientActiDataCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDataCompletedEventArgs)

    Public Delegate Sub ClientActi_GetRmEmpIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActi_GetRmEmpIdCompletedEventArgs)

    Public Delegate Sub ClientActi_GetEmpEmailIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActi_GetEmpEmailIdCompletedEventArgs)

    ''' <summary>
    ''' Completion data for the RM employee-id call, whose outcome is exposed as a Boolean.
    ''' </summary>
    Public Class ClientActi_GetRmEmpIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw return values of the call in order; this class reads only element zero.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly can create one; the array reference is stored as
        ''' given, not copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the exception, the cancel flag and the user state, which
            ' RaiseExceptionIfNecessary consults later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws TargetInvocationException wrapping Error when the call failed, or
                ' InvalidOperationException when it was cancelled, so handlers must check Error
                ' and Cancelled before touching Result.
                Me.RaiseExceptionIfNecessary
                ' Late-bound conversion: a stored True returns True, a stored Nothing becomes
                ' False, and the string "True" also converts; an empty results array raises
                ' IndexOutOfRangeException here.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Completion data for the employee email-id call, built and guarded the same way but exposing
    ''' a String.
    ''' </summary>
    Public Class ClientActi_GetEmpEmailIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Same contract as the other args class: results must hold at least one element for Result
        ''' to succeed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Reading Result on a failed or cancelled call throws here instead of returning a
                ' partial value.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing rather than becoming an empty string, and a non-string
                ' value such as 42 is converted to "42" by the VB runtime.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

End Namespace
