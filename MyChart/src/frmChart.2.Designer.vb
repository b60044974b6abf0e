Partial Class frmChart
    Inherits System.Windows.Forms.Form

    Friend WithEvents picData As System.Windows.Forms.PictureBox
    Friend WithEvents lDate As System.Windows.Forms.Label
    Friend WithEvents lOpen As System.Windows.Forms.Label
    Friend WithEvents lHigh As System.Windows.Forms.Label
    Friend WithEvents lLow As System.Windows.Forms.Label
    Friend WithEvents lClose As System.Windows.Forms.Label
    Friend WithEvents lVolume As System.Windows.Forms.Label
    Friend WithEvents picTime As System.Windows.Forms.PictureBox
    Friend WithEvents picStudy As System.Windows.Forms.PictureBox
    Friend WithEvents picVolume As System.Windows.Forms.PictureBox
    Friend WithEvents picChart As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChartTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarOHLCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CandlestickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeriodsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowVolumeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowStudiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowVGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovingAverageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MACDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AverageTrueRangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StochasticsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MACDToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MomentumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoneyFlowIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnBalanceVolumeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RateOfChangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelativeStrengthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardDeviationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WilliamsRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
