' Declares the chart types for ctlChart: a delegate shape for requesting data by chart type,
' exchange, scrip code, symbol and exchange type, and enums for period and drawing style.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub RequestForChartDataEventHandler(ByVal ChartType As eChartType, ByVal Exchange As Char, ByVal ScripCode As Long, ByVal Symbile As String, ByVal ExchType As String)

    Public Enum eChartType
        None = 0
        IntraDay = 1
        Historical = 2
        LastThreeDay = 3
    End Enum

    Public Enum enumChartDrawType
        NONE
        Line
        Candle
        HLCBar
        OHLCBar
    End Enum


End Class
