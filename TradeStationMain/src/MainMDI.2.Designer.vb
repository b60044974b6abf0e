Partial Class MainMDI
    Inherits System.Windows.Forms.Form


    Friend WithEvents LblSebi As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblIndiceID2 As System.Windows.Forms.Label
    Friend WithEvents lblIndiceID1 As System.Windows.Forms.Label
    Friend WithEvents mnuTxtTime As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents MenuNewHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuNewMarket As ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuReconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuChangeBastServer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuUnlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDownloadNewVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuChangePwd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TLClientVerification As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAgentLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAgentLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarket As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketWatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketWatchNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketWatchOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketWatchSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMFMarketWatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketAnalyser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMarketAnalEquity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMarketanalCommodity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketDepth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCombinedSnapWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPriceAlerts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIndices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIPO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOFS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBuy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAMO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAMOBuy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAMOSell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSMOOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSmoBuy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSmoSell As System.Windows.Forms.ToolStripMenuItem
End Class
