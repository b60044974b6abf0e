''' <summary>
''' Strength and volume indexes.
''' </summary>
Public Class Index
    ''' <summary>
    ''' Rows 2 to Periods + 1 supply the first Periods changes, each added as a 1/Periods share, so
    ''' the first value lands at row Periods + 1 and later rows use Wilder smoothing; average gain 1
    ''' and average loss 0.5 give 100 - 100 / 3 = 66.67.
    ''' </summary>
    Function RelativeStrengthIndex(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "RSI") As RecordSet
        ' 100 - 100 / (1 + average gain / average loss), Wilder-smoothed after a simple first window.
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim i As Integer, Change As Double, Gain As Double, Loss As Double
        For i = 2 To Data.getRecordCount()
            Change = Source.getValue(i) - Source.getValue(i - 1)
            If i <= Periods + 1 Then
                Gain += Math.Max(Change, 0) / Periods
                Loss += Math.Max(-Change, 0) / Periods
            Else
                Gain = (Gain * (Periods - 1) + Math.Max(Change, 0)) / Periods
                Loss = (Loss * (Periods - 1) + Math.Max(-Change, 0)) / Periods
            End If
            ' With no losses the ratio would divide by zero, so the index is pinned at 100.
            If i > Periods Then Result.setValue(i, If(Loss = 0, 100, 100 - 100 / (1 + Gain / Loss)))
        Next
        RelativeStrengthIndex = MovingAverage.Wrap(Data, Result)
    End Function

    ''' <summary>
    ''' Row 1 is never written and stays 0; an unchanged value carries the total forward.
    ''' </summary>
    Function OnBalanceVolume(ByRef Data As Database, ByRef Source As Field, ByRef Volume As Field, Optional ByVal FieldAliasName As String = "OBV") As RecordSet
        ' Running total of volume, added on a rise and taken away on a fall.
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim i As Integer, Total As Double
        For i = 2 To Data.getRecordCount()
            If Source.getValue(i) > Source.getValue(i - 1) Then
                Total += Volume.getValue(i)
            ElseIf Source.getValue(i) < Source.getValue(i - 1) Then
                Total -= Volume.getValue(i)
            End If
            Result.setValue(i, Total)
        Next
        OnBalanceVolume = MovingAverage.Wrap(Data, Result)
    End Function

    Function MoneyFlowIndex(ByRef Data As Database, ByRef Prices As RecordSet, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "MFI") As RecordSet
        ' Typical price (H + L + C) / 3 times volume, split by the direction of the typical price;
        ' 100 - 100 / (1 + positive flow / negative flow) over the window.
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim Count As Integer = Data.getRecordCount()
        ' TP leaves index 0 unfilled at 0, but the window below never starts before row 2, so
        ' every comparison with TP(n - 1) uses a filled row.
        Dim TP(Count) As Double
        Dim i As Integer, n As Integer, Pos As Double, Neg As Double
        For i = 1 To Count
            TP(i) = (Prices.getValue("High", i) + Prices.getValue("Low", i) + Prices.getValue("Close", i)) / 3
        Next
        For i = Periods + 1 To Count
            Pos = 0 : Neg = 0
            For n = i - Periods + 1 To i
                ' A typical price equal to the previous one counts in neither flow.
                If TP(n) > TP(n - 1) Then Pos += TP(n) * Prices.getValue("Volume", n)
                If TP(n) < TP(n - 1) Then Neg += TP(n) * Prices.getValue("Volume", n)
            Next
            ' With no negative flow the index is 100; positive flow 300 against negative flow 100
            ' gives 100 - 100 / 4 = 75.
            Result.setValue(i, If(Neg = 0, 100, 100 - 100 / (1 + Pos / Neg)))
        Next
        MoneyFlowIndex = MovingAverage.Wrap(Data, Result)
    End Function
End Class
