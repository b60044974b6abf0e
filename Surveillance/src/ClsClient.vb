''' <summary>One client as Wire shows it: the start-of-day profile (WireBOD), limits (WIRELmtStat),
''' contact and brokerage details (read on demand) and the cash, F&amp;O and undelivered holdings.</summary>
Public Class ClsClient
    Public ClientCode As String = ""
    Public GroupDesc As String = ""
    Public Branch As String = ""
    Public POA As String = ""
    Public OpenDT As String = ""
    Public PAN As String = ""
    Public NBFCDebit, CombinedDebit, Undlv, ND, M2M, ALB, UnclChq As Double
    Public UnclChqDT As String = ""
    Public AGHV, AHV, ZHV, Networth, Span, AGHVCvrPer, AHVCvrPer, VarCvrPer As Double
    Public Product As String = ""
    Public Category As String = ""
    Public CashTrdLimit As String = ""
    Public FNOTrdLimit As String = ""
    Public Rank As String = ""
    Public Name As String = ""
    Public Add1 As String = ""
    Public Add2 As String = ""
    Public Add3 As String = ""
    Public Tel1 As String = ""
    Public Tel2 As String = ""
    Public Fax As String = ""
    Public Mobile As String = ""
    Public Email As String = ""
    Public DpDetails As String = ""
    Public InterSettChrg, FundChrg, BSE_Trd, BSE_Dlv, BSE_Trd_Min, BSE_Dlv_Min, NSE_Trd, NSE_Dlv, NSE_Trd_Min, NSE_Dlv_Min, FAOBRKG_Buy, FAOBRKG_Sell As Double
    Public CashScripts As New List(Of ClsCashHold)
    Public FNOScripts As New List(Of ClsFNOHold)
    Public UndlvScripts As New List(Of ClsUndlv)
End Class

''' <summary>A cash scrip of the client (WIRERealTime): holding, haircut and today's trades.</summary>
Public Class ClsCashHold
    Public ScripName As String = ""
    Public WireCat As String = ""
    Public TotalQty, ClosingPrice, TotalValue, HairCut, AdjVal, BuyQty, BuyAvgPrice, SellQty, SellAvgPrice, MktPrice, RealTimeQty, M2MPL As Double
End Class

''' <summary>An open F&amp;O position of the client (WireHoldingFNO).</summary>
Public Class ClsFNOHold
    Public Symbol As String = ""
    Public ProductCd As String = ""
    Public ExpiryDate As String = ""
    Public CallPut As String = ""
    Public Buy, Sell, Net, AvgRate, LastPrice, Margin, StrikePrice As Double
End Class

''' <summary>A scrip sold but not yet delivered by the client (WireUndlv).</summary>
Public Class ClsUndlv
    Public ScripName As String = ""
    Public UndlvQty, ExpQty, UnAdjUndlvQty, ClosingPrice, Value, UnAdjValue As Double
End Class
