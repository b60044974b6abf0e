''' <summary>
''' Forwards a mutual fund order request from the screen that builds it to every subscriber of the
''' MFOrder event, passing each argument through unchanged. PlaceMFOrder is the only entry point,
''' and it raises the event synchronously, so all handlers run before it returns. No state is kept
''' between calls. The order of work is decided entirely by the handlers.
''' </summary>
Public Class GlobalMFOrderWindow
    ''' <summary>
    ''' The event signature matches PlaceMFOrder parameter for parameter. Adding, removing or
    ''' reordering a field means changing the event, the RaiseEvent argument list and every handler
    ''' together. Callingfrm is ByRef, so if a handler assigns a new form to it, the variable the
    ''' caller passed to PlaceMFOrder sees that change.
    ''' </summary>
    Public Event MFOrder(ByVal RequestType As Int16, ByVal OrderType As Int16, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Int64, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal QtyOrValue As Int64, ByVal DisQty As Int64, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, ByVal InstrumentName As String, ByVal NAV_Date As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Int64, ByVal OldOrderVolume As Decimal, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Int64, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Int64, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long _
    , ByVal sCategory As String, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal OldOrderUnits As Decimal, ByRef Callingfrm As Windows.Forms.Form, ByVal Folio As String)

    Public Sub PlaceMFOrder(ByVal RequestType As Int16, ByVal OrderType As Int16, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Int64, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal QtyOrValue As Int64, ByVal DisQty As Int64, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, ByVal InstrumentName As String, ByVal NAV_Date As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Int64, ByVal OldOrderVolume As Decimal, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Int64, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Int64, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long _
    , ByVal sCategory As String, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal OldOrderUnits As Decimal, ByRef Callingfrm As Windows.Forms.Form, ByVal Folio As String)
        Try
            ' If no handler is attached, RaiseEvent does nothing, and the order is dropped without
            ' any error reaching the caller.
            RaiseEvent MFOrder(RequestType, OrderType, Exch, ExchType, ScripCode, ScripName, Series, LimitPrice, CurrentPrice, QtyOrValue, DisQty, Pur_Type, ClientCode, TriggerPrice, IOC, AtMarket, InstrumentName, NAV_Date, StrikePrice, OptType, OldOrderNumber, OldOrderVolume, OldTradedQty, ExchOrderTime, AfterHours, OldBrokerOrderID, bForSquarOff, sPropritery, lTermianlID, sCategory, sOrderFor, bIsFullyExecuted, IsPrepForExch, IsALIASWindow, SLTriggered, OldOrderUnits, Callingfrm, Folio)
        Catch ex As Exception
            ' A throwing handler stops the handlers after it. The error is logged and
            ' rethrown, so the caller can tell the order failed.
            ErrorLog(ex.StackTrace, ex.ToString)
            ' A bare Throw keeps the original stack trace, which Throw ex would reset.
            Throw
        End Try
    End Sub
End Class
