Partial Class MainMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuNetPosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMargin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHoldings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMFReportBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfirmation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExchMessages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMyAccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContactdetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPasswordChangeReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContractNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfirmationNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBills As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProvisionalBill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDailyBills As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFundTransfer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMyAccountSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelayedPayin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuISB2P As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSTT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTradeDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVolume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPortfolioTracker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPLSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGainLossSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHoldingPL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDPProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDPHolding As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDPTransaction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDPISINListing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFormFormats As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIPO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNationalStockExchangeofIndia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStockExchangeOfMumbai As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSecuritiesandExchngeBoardofIndia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCircularsAnnouncements As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSolroRiaWebsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrivacyPolicy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisclaimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRBI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolSettings As System.Windows.Forms.ToolStripMenuItem

End Class
