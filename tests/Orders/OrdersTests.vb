' Order jobs (M-61 ... M-80) through the program's own order windows, senders and receivers,
' against the broker stand-in.
Public Class OrdersTests
    Public Sub New()
        Assert.NotNull(Desk.Dir)
    End Sub

    ' M-61, M-62: Buy on a watch row opens the cash window for that scrip; Submit places it.
    <Fact>
    Public Sub CashOrderFromAWatchRowReachesTheBook()
        Run(frmMDI, "MnuMarketWatch_Click", Nothing, EventArgs.Empty)
        frmMarketWatch.objAddScrip1_AddScrip(New ArrayList From {"2885|N|C"})
        frmMDI.OpenBuyWindow(0, "", False)
        Assert.Equal("RELIANCE", objOdinBuySell.quavotraSymbol.Text)
        objOdinBuySell.quavotraTotalQty.Text = "3"
        objOdinBuySell.quavotraPrice.Text = "2800.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Dim o As DataRow = Book(2885).Last
        Assert.Equal("Pending", CStr(o("Status")))
        Assert.Equal(3, CInt(o("Qty")))
        Assert.Equal("", Errors)
    End Sub
End Class
