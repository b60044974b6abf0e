Partial Class MainMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents SpreadOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SimultaneousOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTicker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSecurityInformation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOptionCalculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDownloadMasters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddScripToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOrderBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTradeBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNetPosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMargin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHoldings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMFReportBook As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuSpreadOrdBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfirmation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExchMessages As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuSpanMarginDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSpanMarginEquity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSpanMarginCommodity As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents SentimentHeatMapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSipOrdEQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSipOrdMF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSipRptEQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSipEqOrdRpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSipEqTransRpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSipRptComm As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuMyAccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfile As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuContactdetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPasswordChangeReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActivationStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContractNote As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuSTTCertificate As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuConfirmationNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBills As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDailyBills As System.Windows.Forms.ToolStripMenuItem
End Class
