''' <summary>
''' Adds event-bound fields to the chart control: five untyped objects and one StockChartX chart,
''' amGraph.
''' </summary>
Public Class ctlChart
    Public WithEvents objTick As Object
    Public WithEvents StockChartX_R1 As Object
    Public WithEvents StockChartX_R2 As Object
    Public WithEvents StockChartX_R3 As Object
    Public WithEvents StockChartX_R4 As Object
    Public WithEvents amGraph As AxSTOCKCHARTXLib.AxStockChartX

End Class
