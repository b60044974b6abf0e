''' <summary>
''' The Offer To Buy dashboard. No OTB issue is ever listed as open (OFB_IsMarketOpen stays False),
''' so the host shows the "no open issues" message and closes it again.
''' </summary>
Public Class frmOTB
    Inherits Form

    Public Sub New()
        Me.Text = "Offer To Buy"
    End Sub

    Public Sub ExchOrdConfirmationReceived(ByVal BytesRes() As Byte, ByVal p_Source As Short)
    End Sub
End Class
