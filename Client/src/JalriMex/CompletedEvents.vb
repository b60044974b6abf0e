' Delegates and result classes for the completion events of an event-based asynchronous service
' proxy: when a call finishes, its handler receives one of these argument objects. Each result
' class derives from AsyncCompletedEventArgs, keeps the array of values the finished call
' returned, and exposes element 0 as a typed Result and, in two classes, element 1 as bIsCompress.
' Every typed getter calls RaiseExceptionIfNecessary before it reads, so a handler of a failed or
' cancelled call gets an exception instead of data. Delegates typed with the plain
' AsyncCompletedEventArgs belong to operations with no return value, whose handlers see only
' Error, Cancelled and UserState.
Option Strict Off
Option Explicit On

Namespace JalriMex

    ' The Completed delegates and event-args classes this proxy's events and handlers name.

    Public Delegate Sub OrderEntryRequestWithReplyNewCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestWithReplyNewCompletedEventArgs)

    ''' <summary>
    ''' Each delegate fixes the handler signature for one operation's completion event, and its
    ''' second parameter type decides which typed results a handler can read; two delegates with the
    ''' same parameters are still distinct types and cannot be assigned to each other.
    ''' </summary>
    Public Delegate Sub GetExchConfirmationCompletedEventHandler(ByVal sender As Object, ByVal e As GetExchConfirmationCompletedEventArgs)

    Public Delegate Sub OrderTimeTraceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' RunningAccountAuthorization_New and RunningAccountAuthorization further down name different
    ''' argument classes, so a handler written for one does not fit the other's event.
    ''' </summary>
    Public Delegate Sub RunningAccountAuthorization_NewCompletedEventHandler(ByVal sender As Object, ByVal e As RunningAccountAuthorization_NewCompletedEventArgs)

    Public Delegate Sub SendMsgOnLoginCompletedEventHandler(ByVal sender As Object, ByVal e As SendMsgOnLoginCompletedEventArgs)

    Public Delegate Sub VIPAuthCompletedEventHandler(ByVal sender As Object, ByVal e As VIPAuthCompletedEventArgs)

    Public Delegate Sub UserProfileCompletedEventHandler(ByVal sender As Object, ByVal e As UserProfileCompletedEventArgs)

    Public Delegate Sub IsNewSessionCompletedEventHandler(ByVal sender As Object, ByVal e As IsNewSessionCompletedEventArgs)

    Public Delegate Sub GetSessionIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetSessionIdCompletedEventArgs)

    Public Delegate Sub EndSessionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub LoginRequestCompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestCompletedEventArgs)

    Public Delegate Sub LoginRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestNewCompletedEventArgs)

    Public Delegate Sub LoginRequestNew1CompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestNew1CompletedEventArgs)

    Public Delegate Sub PasswordChangeRequestCompletedEventHandler(ByVal sender As Object, ByVal e As PasswordChangeRequestCompletedEventArgs)

    Public Delegate Sub PasswordChangeRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As PasswordChangeRequestNewCompletedEventArgs)

    Public Delegate Sub SetPLMRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SetPLMRequest_New1CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SetBindingRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SetBindingRequest_New1CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub PLMsAllowedCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub ChangeBCASTServerIPCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeBCASTServerIPCompletedEventArgs)

    Public Delegate Sub MarginInfoRequestCompletedEventHandler(ByVal sender As Object, ByVal e As MarginInfoRequestCompletedEventArgs)

    Public Delegate Sub ZeroTerminalRequestCompletedEventHandler(ByVal sender As Object, ByVal e As ZeroTerminalRequestCompletedEventArgs)

    Public Delegate Sub MappedClientsRequestCompletedEventHandler(ByVal sender As Object, ByVal e As MappedClientsRequestCompletedEventArgs)

    Public Delegate Sub MappedClientsRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As MappedClientsRequestNewCompletedEventArgs)

    Public Delegate Sub ForgotPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPasswordCompletedEventArgs)

    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)

    Public Delegate Sub BodrahvttCompletedEventHandler(ByVal sender As Object, ByVal e As BodrahvttCompletedEventArgs)

    Public Delegate Sub BodrahvttNewCompletedEventHandler(ByVal sender As Object, ByVal e As BodrahvttNewCompletedEventArgs)

    Public Delegate Sub AvailableMargin_NewCompletedEventHandler(ByVal sender As Object, ByVal e As AvailableMargin_NewCompletedEventArgs)

    Public Delegate Sub FnooutStandingCompletedEventHandler(ByVal sender As Object, ByVal e As FnooutStandingCompletedEventArgs)

    Public Delegate Sub FnooutStandingNewCompletedEventHandler(ByVal sender As Object, ByVal e As FnooutStandingNewCompletedEventArgs)

    Public Delegate Sub ExerciseHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As ExerciseHistoryCompletedEventArgs)

    Public Delegate Sub GetLatestScripChangesCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestScripChangesCompletedEventArgs)

    Public Delegate Sub WhatISMyIPCompletedEventHandler(ByVal sender As Object, ByVal e As WhatISMyIPCompletedEventArgs)

    Public Delegate Sub GetCashPLSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryCompletedEventArgs)

    Public Delegate Sub GetCashPLSummaryNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryNewCompletedEventArgs)

    Public Delegate Sub GetCashPLSummaryNew1CompletedEventHandler(ByVal sender As Object, ByVal e As GetCashPLSummaryNew1CompletedEventArgs)

    Public Delegate Sub GetFOPLSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetFOPLSummaryCompletedEventArgs)

    Public Delegate Sub GetFOPLSummaryNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetFOPLSummaryNewCompletedEventArgs)

    Public Delegate Sub OrderEntryRequestCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestCompletedEventArgs)

    Public Delegate Sub OrderEntryRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestNewCompletedEventArgs)

    Public Delegate Sub OrderEntryRequestForXmittedCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestForXmittedCompletedEventArgs)

    Public Delegate Sub HOCallRequestCompletedEventHandler(ByVal sender As Object, ByVal e As HOCallRequestCompletedEventArgs)

    Public Delegate Sub HOCallRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As HOCallRequestNewCompletedEventArgs)

    Public Delegate Sub HOCallRequestNew1CompletedEventHandler(ByVal sender As Object, ByVal e As HOCallRequestNew1CompletedEventArgs)

    Public Delegate Sub SetSelectedClientCodeCompletedEventHandler(ByVal sender As Object, ByVal e As SetSelectedClientCodeCompletedEventArgs)

    ''' <summary>
    ''' The seven version-check delegates from here to CheckTradeLineMQVersionNew1 each pair with an
    ''' argument class whose Result is text read from index 0.
    ''' </summary>
    Public Delegate Sub CheckDLLsVersionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDLLsVersionCompletedEventArgs)

    Public Delegate Sub CheckDLLsVersion1CompletedEventHandler(ByVal sender As Object, ByVal e As CheckDLLsVersion1CompletedEventArgs)

    Public Delegate Sub CheckDLLsVersionForManagerCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDLLsVersionForManagerCompletedEventArgs)

    Public Delegate Sub CheckDLLsVersionNewCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDLLsVersionNewCompletedEventArgs)

    Public Delegate Sub CheckTradeLineMQVersionNewCompletedEventHandler(ByVal sender As Object, ByVal e As CheckTradeLineMQVersionNewCompletedEventArgs)

    Public Delegate Sub CheckDLLsVersionForClientCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDLLsVersionForClientCompletedEventArgs)

    Public Delegate Sub CheckTradeLineMQVersionNew1CompletedEventHandler(ByVal sender As Object, ByVal e As CheckTradeLineMQVersionNew1CompletedEventArgs)

    Public Delegate Sub GetIndiceValueCompletedEventHandler(ByVal sender As Object, ByVal e As GetIndiceValueCompletedEventArgs)

    Public Delegate Sub CheckBlockSellCompletedEventHandler(ByVal sender As Object, ByVal e As CheckBlockSellCompletedEventArgs)

    Public Delegate Sub GetBirthDayCompletedEventHandler(ByVal sender As Object, ByVal e As GetBirthDayCompletedEventArgs)

    Public Delegate Sub CheckServiceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub GetDownloadURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetDownloadURLCompletedEventArgs)

    Public Delegate Sub GetDownloadURL_NewCompletedEventHandler(ByVal sender As Object, ByVal e As GetDownloadURL_NewCompletedEventArgs)

    Public Delegate Sub GetDateTimeCompletedEventHandler(ByVal sender As Object, ByVal e As GetDateTimeCompletedEventArgs)

    Public Delegate Sub BulkOrderCountCompletedEventHandler(ByVal sender As Object, ByVal e As BulkOrderCountCompletedEventArgs)

    Public Delegate Sub getClientCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As getClientCategoryCompletedEventArgs)

    Public Delegate Sub OrderEntryRquestForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRquestForMobileCompletedEventArgs)

    Public Delegate Sub getNewlyAddScripCompletedEventHandler(ByVal sender As Object, ByVal e As getNewlyAddScripCompletedEventArgs)

    Public Delegate Sub IWINLoginGlobalCompletedEventHandler(ByVal sender As Object, ByVal e As IWINLoginGlobalCompletedEventArgs)

    Public Delegate Sub ForgotPassword_PWDResetCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_PWDResetCompletedEventArgs)

    Public Delegate Sub ForgotPassword_PWDResetNewCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_PWDResetNewCompletedEventArgs)

    Public Delegate Sub ForgotPassword_ManagerCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_ManagerCompletedEventArgs)

    Public Delegate Sub ForgotPassword_GetOwnerCodeCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_GetOwnerCodeCompletedEventArgs)

    Public Delegate Sub BAQT_LinkNewCompletedEventHandler(ByVal sender As Object, ByVal e As BAQT_LinkNewCompletedEventArgs)

    Public Delegate Sub LoginForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As LoginForMobileCompletedEventArgs)

    Public Delegate Sub HoCallsForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As HoCallsForMobileCompletedEventArgs)

    Public Delegate Sub ValidateMobileClientCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateMobileClientCompletedEventArgs)

    Public Delegate Sub TransPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As TransPasswordCompletedEventArgs)

    Public Delegate Sub ChangeTransPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeTransPasswordCompletedEventArgs)

    Public Delegate Sub ToMakeConnectionActiveCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub OrderEntryRequestWithReplyCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestWithReplyCompletedEventArgs)

    Public Delegate Sub OrderEntryRequestForCommWithReplyCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestForCommWithReplyCompletedEventArgs)

    Public Delegate Sub RunningAccountAuthorizationCompletedEventHandler(ByVal sender As Object, ByVal e As RunningAccountAuthorizationCompletedEventArgs)

    ''' <summary>
    ''' Built only by code in this assembly, since the constructor is Friend, from the values of one
    ''' finished call; Result reads index 0 as a byte array.
    ''' </summary>
    Public Class OrderEntryRequestWithReplyNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Keeps the caller's array itself, not a copy, so getters return whatever it holds at the
        ''' time they run.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' MyBase.New must be the first statement in a Visual Basic constructor; it records the
            ' error, cancelled flag and user state that RaiseExceptionIfNecessary later checks.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Checks Error first, then Cancelled: a non-Nothing Error is thrown again wrapped
                ' in a TargetInvocationException, a cancelled call throws
                ' InvalidOperationException, and only otherwise is results(0) read.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Byte() is a reference conversion: Nothing comes back as
                ' Nothing, a byte array comes back as the same instance, and any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    Public Class GetExchConfirmationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 holds the only value this class reads; any further elements are ignored.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing is accepted for results; the problem then shows only when a getter indexes
            ' the array, as a NullReferenceException after the error and cancellation checks have
            ' passed.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the stored array instance, so a handler that edits its bytes changes
                ' what any later read of Result sees.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Carries two values from one call: the byte array at index 0 and a Boolean at index 1.
    ''' </summary>
    Public Class HOCallRequestNew1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The length is not checked here; whether index 1 exists is found out only when
            ' bIsCompress is read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Each getter repeats the check, so on a failed call whichever of Result and
                ' bIsCompress is read first throws.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        ''' <summary>
        ''' Reads index 1, so results must hold at least two elements; with only one, this getter
        ''' throws IndexOutOfRangeException even though Result works.
        ''' </summary>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to Boolean gives False, so a Nothing second value reads as
                ' False rather than throwing.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    Public Class SetSelectedClientCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts by the Visual Basic rules for Boolean: a boxed Boolean passes through,
                ' numeric 0 gives False and any other number True, a string such as "True" is
                ' parsed, and Nothing gives False.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property

    End Class

    Public Class CheckDLLsVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to String keeps Nothing as Nothing and turns other scalar values into
                ' text, so a boxed Integer 5 reads as "5".
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class CheckDLLsVersion1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing and an empty string are distinct results, yet Visual Basic's = treats
                ' Nothing as "", so a test such as Result = "" is True for both and only IsNothing
                ' tells them apart.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class CheckDLLsVersionForManagerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' No trimming or parsing happens here; the text reaches the handler exactly as the
                ' array holds it.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class CheckDLLsVersionNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' On a cancelled call this getter throws before the cast, so a handler that may
                ' see cancellation tests e.Cancelled before reading Result.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class CheckTradeLineMQVersionNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Because Error is checked before Cancelled, a call that both failed and was
                ' cancelled surfaces as TargetInvocationException, not InvalidOperationException.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class CheckDLLsVersionForClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Each failed read throws a new TargetInvocationException whose InnerException is
                ' the call's original error, so a handler that catches it looks there for the
                ' cause.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class CheckTradeLineMQVersionNew1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' UserState does not run this check, so a handler can read it, for instance to
                ' tell concurrent calls apart, even when Result would throw.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class GetIndiceValueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' A zero-length array comes back as is; nothing here tells it apart from a call
                ' that returned data, so callers check Length before indexing.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    Public Class CheckBlockSellCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing and a boxed False both give False, so a missing value and an explicit
                ' False look the same to the handler.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property

    End Class

    Public Class GetBirthDayCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing is cached: each read re-runs the check and converts results(0) again.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class GetDownloadURLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' GetDownloadURL and GetDownloadURL_New have separate argument classes of the same
                ' shape, so their events take different delegate types.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class GetDownloadURL_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class GetDateTimeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The result stays text; this class fixes no date format, so turning it into a
                ' DateTime is left to the handler.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class BulkOrderCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts by Visual Basic rules: Nothing gives 0, a boxed Double 2.5 rounds to
                ' even and gives 2, and 3,000,000,000 lies beyond the Integer range and throws
                ' OverflowException.
                Return CType(Me.results(0), Integer)
            End Get
        End Property

    End Class

    Public Class getClientCategoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Only the cast happens here; any decoding of the returned bytes is left to the
                ' handler.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    Public Class OrderEntryRquestForMobileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Like HOCallRequestNew1CompletedEventArgs, this pairs a byte array at index 0 with a Boolean
    ''' at index 1.
    ''' </summary>
    Public Class getNewlyAddScripCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property

        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' With results = {bytes, True}, Result gives bytes and this property True; with a
                ' one-element array it throws IndexOutOfRangeException.
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    Public Class IWINLoginGlobalCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A reference conversion: the same DataSet instance comes back on every read, so
                ' changes a handler makes to its tables are seen by later reads; Nothing stays
                ' Nothing and any other type throws InvalidCastException.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' This class and the three ForgotPassword classes after it differ only in name; each reads its
    ''' return from index 0 as text.
    ''' </summary>
    Public Class ForgotPassword_PWDResetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class ForgotPassword_PWDResetNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class ForgotPassword_ManagerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class ForgotPassword_GetOwnerCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' For a Nothing element this getter returns Nothing rather than throwing, while an
                ' empty results array throws IndexOutOfRangeException.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class BAQT_LinkNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class LoginForMobileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    Public Class HoCallsForMobileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    Public Class ValidateMobileClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Short
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts by the Visual Basic rules for Short: Nothing gives 0, a numeric string
                ' is parsed, and a boxed Integer 40000 exceeds 32767 and throws OverflowException.
                Return CType(Me.results(0), Short)
            End Get
        End Property

    End Class

    Public Class TransPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' TransPassword and ChangeTransPassword each return one byte array from index 0;
                ' their classes are separate types, so each event keeps its own delegate.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    Public Class ChangeTransPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    ''' <summary>
    ''' OrderEntryRequestWithReply, its New variant at the top of this file and the commodity
    ''' variant below all return one byte array from index 0, yet each has its own argument class.
    ''' </summary>
    Public Class OrderEntryRequestWithReplyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    Public Class OrderEntryRequestForCommWithReplyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    Public Class RunningAccountAuthorizationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Because this constructor is Friend, code outside this assembly can receive these objects
        ''' in handlers but cannot construct them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed String such as "False" is parsed by the Boolean conversion, while a
                ' string that is neither a Boolean word nor a number throws InvalidCastException.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property

    End Class

    ' The proxy's copy of the connection type its P/L summary methods take.
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tradingservice.example/")>  _
    Public Enum ClientConnectionTypes
        ''' <summary>
        ''' Members take 0 to 3 in order, NONE = 0 to VSAT = 3; XmlSerializer writes the member
        ''' name, not the number, so renaming a member changes the XML text sent, while reordering
        ''' changes only the numeric values seen in code.
        ''' </summary>
        NONE
        InternetLocal
        InternetPublic
        ''' <summary>
        ''' A value outside 0 to 3, such as CType(7, ClientConnectionTypes), has no member name, so
        ''' XmlSerializer throws when it serializes it.
        ''' </summary>
        VSAT
    End Enum

End Namespace
