''' <summary>
''' Computes a rolling least-squares line over each window of Periods consecutive values of a source
''' field, with x running from 1 to Periods inside the window. For each record from Periods onward,
''' Regression reads the window ending at that record and stores four results for it: slope,
''' intercept, the forecast at x = Periods, and R-squared. While reading, it moves the database
''' cursor, and it resets the cursor to the first record at the end. TimeSeriesForecast calls
''' Regression and keeps only the forecast field, under the chosen name.
''' </summary>
<System.Runtime.InteropServices.ProgId("LinearRegression_NET.LinearRegression")> Public Class LinearRegression
    'REQUIRES: The RecordCount of Source > Periods
    'EFFECTS:  returns a RecordSet mapped to Database with four Fields: Slope and Intercept of the Regression line, with the
    '                Forecast based on the Regression (Forecast = Slope * x + Intercept), and the R-Squared value
    'MODIFIES: Database
    Function Regression(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer) As RecordSet
        Dim Slope As New Field
        Dim Intercept As New Field
        Dim Forecast As New Field
        Dim RSquared As New Field

        Dim values() As Double
        Dim sxy As Double, sxx As Double, syy As Double, value As Double
        Dim sumX As Double, sumY As Double, sumXX As Double, sumYY As Double, sumXY As Double
        Dim n As Short
        Dim i As Short, position As Short
        Dim count As Short, recordCount As Short
        Dim slopeValue As Double, interceptValue As Double, forecastValue As Double, rSquaredValue As Double

        Dim RS As New RecordSet

        recordCount = Data.getRecordCount()

        Slope.initialize(recordCount, "Slope")
        Intercept.initialize(recordCount, "Intercept")
        Forecast.initialize(recordCount, "Forecast")
        RSquared.initialize(recordCount, "RSquared")

        Data.MoveFirst()
        ' Records before Periods never get a value in the four result fields, because no full
        ' window ends there.
        For i = Periods To recordCount
            count = Periods
            ReDim values(count)
            position = i
            ' The window starts Periods - 1 records back; with Periods 3 and i = 5 it reads
            ' records 3, 4 and 5 into values(1..3).
            Data.setPosition(i - Periods + 1)
            For n = 1 To Periods
                value = Source.getValue(Data.getPosition())
                values(n) = value
                Data.MoveNext()
            Next
            Data.setPosition(position)
            sumX = 0 'X
            sumY = 0 'Y
            sumXX = 0 'XX
            sumYY = 0 'YY
            sumXY = 0 'XY

            For n = 1 To count
                sumX += n
                sumY += values(n)
                sumXX += n * n
                sumYY += values(n) * values(n)
                sumXY += values(n) * n
            Next
            n = count 'Periods

            ' These are centered sums. For values 2, 4, 6: sumX 6, sumY 12, sumXY 28, sumXX 14, so
            ' sxy = 4 and sxx = 2, giving slope 2, intercept 0 and forecast 6.
            sxy = sumXY - sumX * sumY / n 'XY
            sxx = sumXX - sumX * sumX / n 'XX
            syy = sumYY - sumY * sumY / n 'YY

            slopeValue = sxy / sxx
            interceptValue = 1 / n * sumY - sumX / n * slopeValue
            forecastValue = n * slopeValue + interceptValue

            ' When either term is zero, rSquaredValue is not reassigned, so it keeps the last
            ' window's value, starting at 0.
            If Not (sxy * sxy = 0) And Not (sxx * syy = 0) Then
                rSquaredValue = sxy * sxy / (sxx * syy)
            End If
            If (i >= Periods) Then
                Slope.setValue(i, slopeValue)
                Intercept.setValue(i, interceptValue)
                Forecast.setValue(i, forecastValue)
                RSquared.setValue(i, rSquaredValue)
            End If

            Data.MoveNext()
            ' Lets the UI process messages during long loops.
            System.Windows.Forms.Application.DoEvents()
        Next

        RS.addField(Slope)
        RS.addField(Intercept)
        RS.addField(Forecast)
        RS.addField(RSquared)
        Data.MoveFirst()
        Regression = RS

    End Function

    Function TimeSeriesForecast(ByRef Data As Database, ByRef Source As Field, ByVal Periods As Integer, Optional ByVal FieldAliasName As String = "") As RecordSet
        ' Any failure, including one inside Regression, is replaced by error 1105.
        On Error GoTo error_handler
        If FieldAliasName = "" Then
            FieldAliasName = "TimeSeriesForecast"
        End If

        Dim result As RecordSet = Regression(Data, Source, Periods)

        result.renameField("Forecast", FieldAliasName)
        result.removeField("Slope")
        result.removeField("Intercept")
        result.removeField("RSquared")
        Data.MoveFirst()

        TimeSeriesForecast = result

        Exit Function

error_handler:
        Err.Raise(1105, "LinearRegression.TimeSeriesForecast.UnexpectedError", "An unexpected error has occured")
    End Function
End Class
