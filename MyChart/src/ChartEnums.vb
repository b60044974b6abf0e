''' <summary>
''' The chart kinds and periods frmChart compares ChartType and Interval with: ChartType is 0 for
''' EOD, 1 for intraday and 2 for the previous day; Interval is the bar size in minutes (0 = ticks).
''' </summary>
Public Enum ChartTypes
    Historical = 0
    Intraday = 1
    PowerChart = 2
    Candle = 3
    Bar = 4
End Enum

Public Enum ChartTypeEnum
    ChartHis = 0
    Chart30Sec = 1
    ChartIntraday = 2
End Enum

Public Enum Intervals
    ' The interval whose studies read the raw ticks: the one frmChart draws as ticks.
    OneMinute = 0
End Enum

Public Enum DailyInterval
    OHLC = 0
End Enum
