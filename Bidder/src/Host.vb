''' <summary>
''' What the dashboard uses of the host program (TradeStationMain), which references this library
''' and so cannot be referenced back: the host hands these in at login (frmLoginNew.UpdateBidderSetting).
''' </summary>
Public Module modWindows
    Public UserActionLog As Func(Of String, String, String, Boolean)
End Module

Public Module WebSerMethod
    Public ConnectWevService As Action
    Public SendOrderOnWeb As Func(Of Byte(), String, Boolean, Integer, Boolean, Boolean)
    ''' <summary>Makes the host's RealReports.Equity service proxy and its RealReports.SecuredHeader.</summary>
    Public NewEquity, NewSecuredHeader As Func(Of Object)
End Module
