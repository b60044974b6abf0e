''' <summary>
''' General statistics of a Field.
''' </summary>
Public Class General
    Function StandardDeviation(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, ByVal StandardDeviations As Double, ByVal MAType As Integer, Optional ByVal FieldAliasName As String = "StandardDeviation") As RecordSet
        ' StandardDeviations times the root mean square distance of the window from its MAType
        ' average (1 Simple, 2 Exponential, 3 Weighted).
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim MA As Field = New MovingAverage().ByType(Data, Source, Periods, MAType)
        Dim i As Integer, n As Integer, Sum As Double
        For i = Periods To Data.getRecordCount()
            Sum = 0
            For n = i - Periods + 1 To i
                Sum += (Source.getValue(n) - MA.getValue(i)) ^ 2
            Next
            Result.setValue(i, Math.Sqrt(Sum / Periods) * StandardDeviations)
        Next
        StandardDeviation = MovingAverage.Wrap(Data, Result)
    End Function

    Function PriceROC(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "PriceROC") As RecordSet
        ' Percentage change from the value Periods records earlier.
        Dim Result As Field = MovingAverage.NewField(Data, FieldAliasName)
        Dim i As Integer
        For i = Periods + 1 To Data.getRecordCount()
            If Source.getValue(i - Periods) <> 0 Then Result.setValue(i, (Source.getValue(i) - Source.getValue(i - Periods)) / Source.getValue(i - Periods) * 100)
        Next
        PriceROC = MovingAverage.Wrap(Data, Result)
    End Function
End Class
