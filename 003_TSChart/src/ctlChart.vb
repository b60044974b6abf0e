Public Class ctlChart
    Public WithEvents objTick As LiveTick
    Public WithEvents StockChartX_R1 As Object
    Public WithEvents StockChartX_R2 As Object
    Public WithEvents StockChartX_R3 As Object
    Public WithEvents StockChartX_R4 As Object
    Public WithEvents amGraph As AxSTOCKCHARTXLib.AxStockChartX

    ''' <summary>
    ''' Same signature as ChartSetting.OnError, so one handler can take errors from both.
    ''' </summary>
    Public Event OnError(ByVal StackTrace As String, ByVal ErrMsg As String)

    Private Sub ctlChart_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
