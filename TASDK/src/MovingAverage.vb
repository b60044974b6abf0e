''' <summary>
''' Moving averages of a Field. Each returns a RecordSet with one field named FieldAliasName;
''' records before the first full window hold 0.
''' </summary>
Public Class MovingAverage
    ''' <summary>
    ''' Each row from Periods on is the plain mean of the Periods values ending at that row; values
    ''' 1, 2, 3 with Periods 3 give 2 at row 3.
    ''' </summary>
    Function SimpleMovingAverage(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "SimpleMovingAverage") As RecordSet
        Dim Result As Field = NewField(Data, FieldAliasName)
        Dim i As Integer, n As Integer, Sum As Double
        For i = Periods To Data.getRecordCount()
            Sum = 0
            For n = i - Periods + 1 To i
                Sum += Source.getValue(n)
            Next
            Result.setValue(i, Sum / Periods)
        Next
        SimpleMovingAverage = Wrap(Data, Result)
    End Function

    Function ExponentialMovingAverage(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "ExponentialMovingAverage") As RecordSet
        ' Seeded with the simple average of the first window, then k = 2 / (Periods + 1).
        Dim Result As Field = SimpleMovingAverage(Data, Source, Periods, FieldAliasName).getField(FieldAliasName)
        ' Periods 9 gives k = 0.2, so a seed of 10 and a next value of 15 give 15 * 0.2 + 10 * 0.8
        ' = 11.
        Dim k As Double = 2 / (Periods + 1)
        Dim i As Integer
        For i = Periods + 1 To Data.getRecordCount()
            Result.setValue(i, Source.getValue(i) * k + Result.getValue(i - 1) * (1 - k))
        Next
        ExponentialMovingAverage = Wrap(Data, Result)
    End Function

    Function WeightedMovingAverage(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "WeightedMovingAverage") As RecordSet
        ' The newest record weighs Periods, the oldest 1.
        Dim Result As Field = NewField(Data, FieldAliasName)
        Dim i As Integer, n As Integer, Sum As Double
        For i = Periods To Data.getRecordCount()
            Sum = 0
            For n = 1 To Periods
                Sum += Source.getValue(i - Periods + n) * n
            Next
            ' The weights 1 to Periods sum to Periods * (Periods + 1) / 2; values 1, 2, 3 with
            ' Periods 3 give (1 + 4 + 9) / 6 = 2.33.
            Result.setValue(i, Sum / (Periods * (Periods + 1) / 2))
        Next
        WeightedMovingAverage = Wrap(Data, Result)
    End Function

    Function TriangularMovingAverage(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "TriangularMovingAverage") As RecordSet
        ' A simple average of a simple average; the two windows together span Periods records.
        Dim First As Integer = (Periods + 2) \ 2
        ' First is the inner window and Periods - First + 1 the outer one, which together span
        ' Periods records: Periods 10 gives 6 and 5, and Periods 9 gives 5 and 5.
        Dim Inner As Field = SimpleMovingAverage(Data, Source, First, "Inner").getField("Inner")
        Dim Result As Field = SimpleMovingAverage(Data, Inner, Periods - First + 1, FieldAliasName).getField(FieldAliasName)
        Dim i As Integer
        ' The outer average starts before Inner holds full windows and would mix in Inner's
        ' leading zeros, so rows before Periods are cleared; Math.Min keeps short databases in
        ' range.
        For i = 1 To Math.Min(Periods - 1, Data.getRecordCount())
            Result.setValue(i, 0)
        Next
        TriangularMovingAverage = Wrap(Data, Result)
    End Function

    Function TimeSeriesMovingAverage(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "TimeSeriesMovingAverage") As RecordSet
        TimeSeriesMovingAverage = New LinearRegression().TimeSeriesForecast(Data, Source, Periods, FieldAliasName)
    End Function

    Function VariableMovingAverage(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "VariableMovingAverage") As RecordSet
        ' An exponential average whose factor is scaled by the 9-record Chande momentum
        ' |sum(up) - sum(down)| / (sum(up) + sum(down)).
        Dim Result As Field = NewField(Data, FieldAliasName)
        Dim k As Double = 2 / (Periods + 1)
        Dim i As Integer, n As Integer, Up As Double, Down As Double, Change As Double, Cmo As Double
        ' Fewer than 10 records leave no full window of 9 changes, so an all-zero field is
        ' returned.
        If Data.getRecordCount() < 10 Then Return Wrap(Data, Result)
        ' Row 9 is seeded with the source value so that row 10 has a previous average to blend
        ' with; it is set back to 0 after the loop, so output starts at row 10.
        Result.setValue(9, Source.getValue(9))
        For i = 10 To Data.getRecordCount()
            Up = 0 : Down = 0
            ' The 9 changes ending at row i reach back to row i - 9, which is row 1 when i is 10;
            ' a zero change adds to neither side.
            For n = i - 8 To i
                Change = Source.getValue(n) - Source.getValue(n - 1)
                If Change > 0 Then Up += Change Else Down -= Change
            Next
            Cmo = If(Up + Down = 0, 0, Math.Abs(Up - Down) / (Up + Down))
            ' The factor k * Cmo shrinks toward 0 in choppy data: Up 6 and Down 2 give Cmo 0.5, so
            ' with Periods 9 the value moves 0.1 of the way toward the new source value.
            Result.setValue(i, k * Cmo * Source.getValue(i) + (1 - k * Cmo) * Result.getValue(i - 1))
        Next
        Result.setValue(9, 0)
        VariableMovingAverage = Wrap(Data, Result)
    End Function

    ''' <summary>Type codes as the study dialogs store them: 2 Exponential, 3 Weighted, else Simple.</summary>
    Friend Function ByType(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, ByVal MAType As Integer) As Field
        ' Each call builds a new Field named MA, so callers such as BollingerBands and
        ' StochasticOscillator can rename it freely.
        Select Case MAType
            Case 2 : Return ExponentialMovingAverage(Data, Source, Periods, "MA").getField("MA")
            Case 3 : Return WeightedMovingAverage(Data, Source, Periods, "MA").getField("MA")
            Case Else : Return SimpleMovingAverage(Data, Source, Periods, "MA").getField("MA")
        End Select
    End Function

    ''' <summary>
    ''' Every row starts at 0, which is where the leading zeros of each result come from.
    ''' </summary>
    Friend Shared Function NewField(ByRef Data As Database, ByVal Name As String) As Field
        NewField = New Field
        NewField.initialize(Data.getRecordCount(), Name)
    End Function

    ''' <summary>
    ''' Fields are added in argument order, each the same object the caller passed.
    ''' </summary>
    Friend Shared Function Wrap(ByRef Data As Database, ByVal ParamArray Fields() As Field) As RecordSet
        Dim RS As New RecordSet
        RS.setDatabase(Data)
        For Each F As Field In Fields
            RS.addField(F)
        Next
        Wrap = RS
    End Function
End Class
