' Market-watch jobs (M-27 ... M-38) through the program's own handlers.
Public Class WatchTests

    Public Sub New()
        Assert.NotNull(World.Dir)
        g_ErrorLog25.Clear()
    End Sub

    <Fact>
    Public Sub NewWatchOpensEmptyWithDefaultColumns()
        Dim mw As MarketWatch = NewWatch()
        Assert.Equal("Market Watch ::  :: [0 Scrips]", mw.Text)
        Assert.True(Grid(mw).Cols.Contains(MarketWatch.cSYMBOL))
        NoErrors()
    End Sub

    <Fact>
    Public Sub AddedScripsShowFromTheMaster()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1594|N|C", "35001|N|D"))
        Assert.Equal({"INFY", "NIFTY"}, Rows(mw).ToArray)
        NoErrors()
    End Sub
End Class
