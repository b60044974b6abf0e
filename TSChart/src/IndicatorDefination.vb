''' <summary>
''' One indicator on the chart: its StockChartX type, its name as the chart lists it, and the
''' key of the series it was added under.
''' </summary>
Public Class IndicatorDefination
    Public IndicatorId As STOCKCHARTXLib.Indicator
    Public IndicatorName As String
    Public InstanceName As String
End Class
