''' <summary>
''' Oscillators over the Database's price fields (High, Low, Close of the RecordSet given).
''' </summary>
Public Class Oscillator
    ''' <summary>
    ''' Results run from -100 at the lowest low to 0 at the highest high; HH 110, LL 100 and close
    ''' 104 give -60, and a flat window leaves the row at 0.
    ''' </summary>
    Function WilliamsPctR(ByRef Data As Database, ByRef Prices As RecordSet, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "Williams' %R") As RecordSet
        ' -100 * (highest high - close) / (highest high - lowest low) over the window.
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim i As Integer, HH As Double, LL As Double
        For i = Periods To Data.getRecordCount()
            HighLow(Prices, i - Periods + 1, i, HH, LL)
            If HH <> LL Then Result.setValue(i, -100 * (HH - Prices.getValue("Close", i)) / (HH - LL))
        Next
        WilliamsPctR = MovingAverage.Wrap(Data, Result)
    End Function

    Function Momentum(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "Momentum") As RecordSet
        ' Value minus the value Periods records earlier.
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim i As Integer
        ' Rows 1 to Periods have no earlier value and stay 0; a value of 120 now and 100 Periods
        ' records back give 20.
        For i = Periods + 1 To Data.getRecordCount()
            Result.setValue(i, Source.getValue(i) - Source.getValue(i - Periods))
        Next
        Momentum = MovingAverage.Wrap(Data, Result)
    End Function

    Function StochasticOscillator(ByRef Data As Database, ByRef Prices As RecordSet, ByVal KPeriods As Integer, ByVal KSlowingPeriods As Integer, ByVal DPeriods As Integer, ByVal MAType As Integer) As RecordSet
        ' %K = 100 * (close - lowest low) / (highest high - lowest low) over KPeriods, averaged
        ' over KSlowingPeriods; %D is the MAType average of %K over DPeriods.
        Dim Raw As Field = MovingAverage.NewField(Data, "Raw")
        Dim i As Integer, HH As Double, LL As Double
        For i = KPeriods To Data.getRecordCount()
            HighLow(Prices, i - KPeriods + 1, i, HH, LL)
            ' A close of 105 in a 100 to 110 range gives 50; a flat window leaves Raw at 0.
            If HH <> LL Then Raw.setValue(i, 100 * (Prices.getValue("Close", i) - LL) / (HH - LL))
        Next
        Dim MA As New MovingAverage
        Dim K As Field = Raw
        ' A slowing of 1 or less uses Raw itself as %K.
        If KSlowingPeriods > 1 Then K = MA.SimpleMovingAverage(Data, Raw, KSlowingPeriods, "%K").getField("%K")
        K.setName("%K")
        ' Math.Max turns a DPeriods of 0 or below into a one-record window.
        Dim D As Field = MA.ByType(Data, K, Math.Max(DPeriods, 1), MAType)
        D.setName("%D")
        StochasticOscillator = MovingAverage.Wrap(Data, K, D)
    End Function

    Function AverageTrueRange(ByRef Data As Database, ByRef Prices As RecordSet, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "ATR") As RecordSet
        ' True range = max(high, previous close) - min(low, previous close); averaged with Wilder's
        ' smoothing after a simple first window.
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim i As Integer, TR As Double, Sum As Double
        For i = 1 To Data.getRecordCount()
            TR = Prices.getValue("High", i) - Prices.getValue("Low", i)
            ' Row 1 has no previous close, so its range is high minus low; later rows stretch the
            ' range over any gap: high 12, low 10 and previous close 9 give 3.
            If i > 1 Then TR = Math.Max(Prices.getValue("High", i), Prices.getValue("Close", i - 1)) - Math.Min(Prices.getValue("Low", i), Prices.getValue("Close", i - 1))
            ' Rows before Periods only accumulate and stay 0; row Periods holds the simple mean,
            ' and later rows blend: a previous 2, Periods 14 and TR 3 give (26 + 3) / 14 = 2.07.
            If i < Periods Then
                Sum += TR
            ElseIf i = Periods Then
                Result.setValue(i, (Sum + TR) / Periods)
            Else
                Result.setValue(i, (Result.getValue(i - 1) * (Periods - 1) + TR) / Periods)
            End If
        Next
        AverageTrueRange = MovingAverage.Wrap(Data, Result)
    End Function

    ''' <summary>
    ''' The window FromRow to ToRow is inclusive and seeded from FromRow itself, so FromRow must be
    ''' at least 1; HH and LL come back through ByRef.
    ''' </summary>
    Friend Shared Sub HighLow(ByRef Prices As RecordSet, ByVal FromRow As Integer, ByVal ToRow As Integer, ByRef HH As Double, ByRef LL As Double)
        HH = Prices.getValue("High", FromRow) : LL = Prices.getValue("Low", FromRow)
        For i As Integer = FromRow + 1 To ToRow
            HH = Math.Max(HH, Prices.getValue("High", i))
            LL = Math.Min(LL, Prices.getValue("Low", i))
        Next
    End Sub
End Class
