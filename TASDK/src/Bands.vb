''' <summary>
''' Price bands.
''' </summary>
Public Class Bands
    ''' <summary>
    ''' Deviation arrives already multiplied by StandardDeviations, so each band is just Median plus
    ''' or minus it: median 100, deviation 1.5 and StandardDeviations 2 give Top 103 and Bottom 97.
    ''' </summary>
    Function BollingerBands(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, ByVal StandardDeviations As Double, ByVal MAType As Integer) As RecordSet
        ' The MAType average of the window, plus and minus StandardDeviations deviations.
        Dim Median As Field = New MovingAverage().ByType(Data, Source, Periods, MAType)
        Dim Deviation As Field = New General().StandardDeviation(Data, Source, Periods, StandardDeviations, MAType, "D").getField("D")
        Dim Top As Field = MovingAverage.NewField(Data, "BollingerBandsTop")
        Dim Bottom As Field = MovingAverage.NewField(Data, "BollingerBandsBottom")
        Dim i As Integer
        For i = Periods To Data.getRecordCount()
            Top.setValue(i, Median.getValue(i) + Deviation.getValue(i))
            Bottom.setValue(i, Median.getValue(i) - Deviation.getValue(i))
        Next
        ' The field ByType returned as MA is new to this call, so renaming it affects nothing
        ' else.
        Median.setName("BollingerBandsMedian")
        BollingerBands = MovingAverage.Wrap(Data, Top, Median, Bottom)
    End Function
End Class
