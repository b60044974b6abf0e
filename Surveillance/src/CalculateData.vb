''' <summary>
''' Real-time risk figures of one scrip position: quantities are the start-of-day holding (bod),
''' today's buys and sells; prices the average buy/sell rates and the current rate. Exch "C" is
''' cash, "D" derivatives (strike 0 = future, else option). Wire categories A-E are the pledgeable
''' scrips (AGHV leaves out D), Z the Z group; the haircut is in percent.
''' </summary>
Public Class CalculateData

    ''' <summary>Today's mark-to-market of the position against the previous close.</summary>
    Public Function CalcM2M(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal dCurrRate As Double, ByVal dPrevClose As Double, ByVal sExch As String) As Double
        If dCurrRate = 0 Then Return 0
        If dBuyQty >= dSellQty Then Return (dBodQty + dBuyQty - dSellQty) * dCurrRate - ((dBuyQty - dSellQty) * dBuyAvg + dBodQty * dPrevClose)
        If dSellQty <= dBuyQty + dBodQty Then Return (dBodQty - (dSellQty - dBuyQty)) * (dCurrRate - dPrevClose)
        Return (dSellQty - dBuyQty - dBodQty) * (dSellAvg - dPrevClose)
    End Function

    ''' <summary>Change of the ledger balance by today's cash trades: sale proceeds less purchase cost.</summary>
    Public Function CalcRTALB(ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal sExch As String) As Double
        If sExch <> "C" Then Return 0
        Return dSellQty * dSellAvg - dBuyQty * dBuyAvg
    End Function

    ''' <summary>Gross holding value: the real-time holding of an A-E scrip at the current rate.</summary>
    Public Function CalcRtGHV(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal dCurrRate As Double, ByVal sExch As String, ByVal sWireCat As String) As Double
        Return If(InStr("ABCDE", Trim(sWireCat)) > 0 AndAlso Trim(sWireCat) <> "", CalcRtTHV(dBodQty, dBuyQty, dBuyAvg, dSellQty, dSellAvg, dCurrRate, sExch), 0)
    End Function

    ''' <summary>Adjusted gross holding value: as GHV for A, B, C and E scrips only.</summary>
    Public Function CalcRtAGHV(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal dCurrRate As Double, ByVal sExch As String, ByVal sWireCat As String) As Double
        Return If(Trim(sWireCat) = "D", 0, CalcRtGHV(dBodQty, dBuyQty, dBuyAvg, dSellQty, dSellAvg, dCurrRate, sExch, sWireCat))
    End Function

    ''' <summary>Z group holding value.</summary>
    Public Function CalcRtZHV(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal dCurrRate As Double, ByVal sExch As String, ByVal sWireCat As String) As Double
        Return If(Trim(sWireCat) = "Z", CalcRtTHV(dBodQty, dBuyQty, dBuyAvg, dSellQty, dSellAvg, dCurrRate, sExch), 0)
    End Function

    ''' <summary>Total holding value: the real-time cash holding (never below nil) at the current rate.</summary>
    Public Function CalcRtTHV(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal dCurrRate As Double, ByVal sExch As String) As Double
        If sExch <> "C" Then Return 0
        Return Math.Max(0, dBodQty + dBuyQty - dSellQty) * dCurrRate
    End Function

    ''' <summary>Adjusted holding value: the GHV of the scrip less its haircut.</summary>
    Public Function CalcRtAHV(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal dCurrRate As Double, ByVal sExch As String, ByVal sWireCat As String, ByVal dHairCut As Double) As Double
        Return CalcRtGHV(dBodQty, dBuyQty, dBuyAvg, dSellQty, dSellAvg, dCurrRate, sExch, sWireCat) * (100 - dHairCut) / 100
    End Function

    ''' <summary>Span and exposure margin of an open future.</summary>
    Public Function CalcRTSpan(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dSellQty As Double, ByVal dNetQty As Double, ByVal sExch As String, ByVal dStrike As Double, ByVal dSpanMgn As Double, ByVal dExpMgn As Double) As Double
        If sExch <> "D" OrElse dStrike <> 0 Then Return 0
        Return Math.Abs(dNetQty) * (dSpanMgn + dExpMgn)
    End Function

    ''' <summary>Premium paid for the options bought today.</summary>
    Public Function CalcRTOptPrem(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dBuyAvg As Double, ByVal dSellQty As Double, ByVal dNetQty As Double, ByVal sExch As String, ByVal dStrike As Double, ByVal dSpanMgn As Double, ByVal dExpMgn As Double) As Double
        If sExch <> "D" OrElse dStrike = 0 Then Return 0
        Return dBuyQty * dBuyAvg
    End Function

    ''' <summary>Span and exposure margin of a net short option position.</summary>
    Public Function CalcRTOPTsp(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dSellQty As Double, ByVal dNetQty As Double, ByVal sExch As String, ByVal dStrike As Double, ByVal dSpanMgn As Double, ByVal dExpMgn As Double) As Double
        If sExch <> "D" OrElse dStrike = 0 OrElse dNetQty >= 0 Then Return 0
        Return -dNetQty * (dSpanMgn + dExpMgn)
    End Function

    ''' <summary>Premium received for the options sold today.</summary>
    Public Function CalcRTOPTM2M(ByVal dBodQty As Double, ByVal dBuyQty As Double, ByVal dSellQty As Double, ByVal dSellAvg As Double, ByVal dNetQty As Double, ByVal sExch As String, ByVal dStrike As Double, ByVal dSpanMgn As Double, ByVal dExpMgn As Double) As Double
        If sExch <> "D" OrElse dStrike = 0 Then Return 0
        Return dSellQty * dSellAvg
    End Function
End Class
