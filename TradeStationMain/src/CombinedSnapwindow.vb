''' <summary>
''' The combined snap window: the market depth window of one scrip with its snap quote (scrip
''' detail, 52-week high and low), opened from the market watch by the CombinedSnapWindow click.
''' </summary>
Public Class CombinedSnapwindow
    Inherits FrmNewMarketDepth

    Public Sub New()
        MyBase.New()
        Me.Name = "CombinedSnapwindow"
        Me.Text = "Combined Snap Window"
    End Sub

    ''' <summary>
    ''' A 52-week high or low broadcast of the scrip shown.
    ''' </summary>
    Public Sub Set52WkHighLow(ByVal IsHigh As Boolean, ByVal Exch As Char, ByVal ExchType As Char, ByVal Token As Long, ByVal dRate As Double)
        Try
            If CStr(Exch) <> Exchange Or CStr(ExchType) <> Me.ExchType Or CStr(Token) <> TokenNo Then Exit Sub
            Dim sText As String = Format(dRate, IIf(CStr(ExchType).ToUpper = "U", "#,##0.0000", "#,##0.00"))
            If IsHigh Then lbl52h.Text = sText Else lbl52l.Text = sText
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub SetScripDetailInfo(ByVal sData As String)
        SetScripDetailInfoEquity(sData)
    End Sub

End Class
