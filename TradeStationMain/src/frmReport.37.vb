' Finds the first holding in g_DSHoldingAPI matching exchange, exchange type and scrip code,
' returning Nothing when no record matches or when the lookup throws.
Imports Bidder
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports ExcelFeed
Imports Functions
Imports Mutual_Fund
Imports Newtonsoft.Json
Imports Surveillance
Imports TradeStationMain.frmChangePassword
Imports TradeStationMain.frmReport
Imports TradeStationMain.frmTouchLineWatch
Imports TSChart

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Public Function GetHoldingByKeys(exch As String, exchType As String, scrip As Integer) As Custom.HoldingRecordV7
        Try
            ' Scrip is compared with BseCode only when Exch is "B" and with NseCode otherwise, so
            ' exch "N" with scrip 500 matches a record whose NseCode is 500.
            Return g_DSHoldingAPI.FirstOrDefault(Function(f) f.Exch = exch AndAlso f.ExchType = exchType AndAlso If(f.Exch = "B", f.BseCode, f.NseCode) = scrip)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return Nothing
        End Try
    End Function

End Class
