' Declares one Completed delegate per asynchronous request, each paired with an event-args class
' that carries that request's outcome to handlers. Each args class passes the exception, the
' cancelled flag and the user state to AsyncCompletedEventArgs, and keeps the results array by
' reference. Its typed properties read fixed slots of that array. Slot 0 is the main payload: a
' byte array, a string or a DataSet, depending on the class. In the classes that have it, slot 1
' is the bIsCompress flag. Every getter calls RaiseExceptionIfNecessary first, so a handler should
' check Error and Cancelled before reading results, or expect the throw.
Option Strict Off
Option Explicit On

Namespace ZalbevanReportComm

    ' The Completed delegates and event-args classes this proxy's events and handlers name.

    Public Delegate Sub MarginInfoRequestCompletedEventHandler(ByVal sender As Object, ByVal e As MarginInfoRequestCompletedEventArgs)

    ''' <summary>
    ''' Handlers of this delegate receive HoldingRequestCompletedEventArgs, whose Result and
    ''' bIsCompress both throw when the request failed or was cancelled, so the sender and outcome
    ''' checks come before any read.
    ''' </summary>
    Public Delegate Sub HoldingRequestCompletedEventHandler(ByVal sender As Object, ByVal e As HoldingRequestCompletedEventArgs)

    Public Delegate Sub OrdersReportRequestCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersReportRequestCompletedEventArgs)

    Public Delegate Sub OrdersReportRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersReportRequest_NewCompletedEventArgs)

    Public Delegate Sub TradesReportRequestCompletedEventHandler(ByVal sender As Object, ByVal e As TradesReportRequestCompletedEventArgs)

    Public Delegate Sub TradesReportRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As TradesReportRequest_NewCompletedEventArgs)

    Public Delegate Sub TickDataRequestCompletedEventHandler(ByVal sender As Object, ByVal e As TickDataRequestCompletedEventArgs)

    Public Delegate Sub AvailableMarginCompletedEventHandler(ByVal sender As Object, ByVal e As AvailableMarginCompletedEventArgs)

    Public Delegate Sub AvailableMargin_NewCompletedEventHandler(ByVal sender As Object, ByVal e As AvailableMargin_NewCompletedEventArgs)

    Public Delegate Sub GetScripDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetScripDetailCompletedEventArgs)

    Public Delegate Sub GetScripDetailNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetScripDetailNewCompletedEventArgs)

    Public Delegate Sub GetScripDetailNew1CompletedEventHandler(ByVal sender As Object, ByVal e As GetScripDetailNew1CompletedEventArgs)

    Public Delegate Sub EODRequestCompletedEventHandler(ByVal sender As Object, ByVal e As EODRequestCompletedEventArgs)

    Public Delegate Sub GetLastIntraDayChartCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastIntraDayChartCompletedEventArgs)

    Public Delegate Sub OrderRequestForAllClientCompletedEventHandler(ByVal sender As Object, ByVal e As OrderRequestForAllClientCompletedEventArgs)

    Public Delegate Sub TradeReqForAllClientCompletedEventHandler(ByVal sender As Object, ByVal e As TradeReqForAllClientCompletedEventArgs)

    Public Delegate Sub TradeReqForAllClient_NewCompletedEventHandler(ByVal sender As Object, ByVal e As TradeReqForAllClient_NewCompletedEventArgs)

    Public Delegate Sub GetOrderInformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrderInformationCompletedEventArgs)

    Public Delegate Sub GetOrderInformationNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrderInformationNewCompletedEventArgs)

    Public Delegate Sub ReadBhavCopyCompletedEventHandler(ByVal sender As Object, ByVal e As ReadBhavCopyCompletedEventArgs)

    ''' <summary>
    ''' Single-slot outcome: only results(0) is read, so an array of length one is enough for this
    ''' class.
    ''' </summary>
    Public Class MarginInfoRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the caller's array itself, not a copy, so anything that later writes into that
        ''' array changes what Result returns.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to this assembly. The exception, cancelled and userState
        ''' values become the base class's Error, Cancelled and UserState properties, which handlers
        ''' can read without triggering a throw.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException when Cancelled is
                ' True. Otherwise, if Error is set, it throws a TargetInvocationException that
                ' wraps Error. The cast below is reached only for a completed, error-free call.
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 comes back as Nothing, while an object of another type
                ' raises InvalidCastException, so handlers must allow for an empty payload.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Two-slot layout: results(0) is the payload and results(1) is the compression flag, so the
    ''' array must hold at least two elements.
    ''' </summary>
    Public Class HoldingRequestCompletedEventArgs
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

        ''' <summary>
        ''' Reads slot 1 after the same error check as Result. A shorter array throws
        ''' IndexOutOfRangeException here, and a Nothing in the slot converts to False.
        ''' </summary>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same two-slot layout as HoldingRequestCompletedEventArgs, with payload first and flag
    ''' second.
    ''' </summary>
    Public Class OrdersReportRequestCompletedEventArgs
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

        ''' <summary>
        ''' The flag travels beside the payload rather than inside it, so a handler has to read both
        ''' properties to know how to treat Result.
        ''' </summary>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Layout matches OrdersReportRequestCompletedEventArgs slot for slot, so one handler body can
    ''' read either args type the same way.
    ''' </summary>
    Public Class OrdersReportRequest_NewCompletedEventArgs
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
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Two-slot layout again: a byte payload at index 0 and a Boolean at index 1.
    ''' </summary>
    Public Class TradesReportRequestCompletedEventArgs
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

        ''' <summary>
        ''' Throws before reading if the request failed, even though the flag itself may already be
        ''' present in the array.
        ''' </summary>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same slot order as TradesReportRequestCompletedEventArgs.
    ''' </summary>
    Public Class TradesReportRequest_NewCompletedEventArgs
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
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Two slots: results(0) is cast to Byte() and results(1) to Boolean.
    ''' </summary>
    Public Class TickDataRequestCompletedEventArgs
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
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Unlike the other margin args, Result here is a DataSet, so handlers that read both margin
    ''' variants cannot share a byte-array path.
    ''' </summary>
    Public Class AvailableMarginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A slot holding something other than a DataSet fails with InvalidCastException at
                ' this point, after the error check has passed.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Returns a byte array from slot 0, whereas AvailableMarginCompletedEventArgs returns a
    ''' DataSet, and there is no compression flag.
    ''' </summary>
    Public Class AvailableMargin_NewCompletedEventArgs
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
    ''' Single string slot. The three GetScripDetail args classes share this layout.
    ''' </summary>
    Public Class GetScripDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Because Option Strict is Off, CType from Object to String converts at run time,
                ' so a non-String primitive in the slot comes back as text instead of failing, and
                ' Nothing comes back as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same single string slot as GetScripDetailCompletedEventArgs.
    ''' </summary>
    Public Class GetScripDetailNewCompletedEventArgs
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

    ''' <summary>
    ''' Third variant with the identical one-string layout.
    ''' </summary>
    Public Class GetScripDetailNew1CompletedEventArgs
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

    ''' <summary>
    ''' Two-slot layout: payload at index 0 and compression flag at index 1.
    ''' </summary>
    Public Class EODRequestCompletedEventArgs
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

        ''' <summary>
        ''' A Nothing in slot 1 reads as False, so a missing flag cannot be told apart from an
        ''' explicit False here.
        ''' </summary>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Byte payload plus compression flag, read in the same order as the other two-slot classes.
    ''' </summary>
    Public Class GetLastIntraDayChartCompletedEventArgs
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
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Two slots. Both getters repeat the error check, so reading both properties on a failed call
    ''' throws on the first read.
    ''' </summary>
    Public Class OrderRequestForAllClientCompletedEventArgs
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
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Same payload-and-flag layout as OrderRequestForAllClientCompletedEventArgs.
    ''' </summary>
    Public Class TradeReqForAllClientCompletedEventArgs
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
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Slot order matches TradeReqForAllClientCompletedEventArgs.
    ''' </summary>
    Public Class TradeReqForAllClient_NewCompletedEventArgs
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
                Return CType(Me.results(1), Boolean)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Single byte-array slot, with no compression flag.
    ''' </summary>
    Public Class GetOrderInformationCompletedEventArgs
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
    ''' Same single-slot layout as GetOrderInformationCompletedEventArgs.
    ''' </summary>
    Public Class GetOrderInformationNewCompletedEventArgs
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
    ''' Single byte-array slot. Only results(0) is ever read.
    ''' </summary>
    Public Class ReadBhavCopyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only after the error check passes. A Nothing payload here is passed on
                ' unchanged to the handler.
                Return CType(Me.results(0), Byte())
            End Get
        End Property

    End Class

End Namespace
