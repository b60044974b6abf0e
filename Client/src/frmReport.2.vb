' Shows and hides busy indicators on the report form's tabs while data loads. Setting
' WaitSignForOrderTrade to Start places a gray wait label over the centre of the order, trade and
' net-position grids, and StartForHolding does the same on the holdings tab. Any other value goes
' to CloseWaitSign. Each label is renamed "Wait" so CloseWaitSign can later remove it from its tab
' by key, moving onto the UI thread when called from another thread. The pLeft, pTop, pHeight and
' pWidth setters only store integer conversions in form fields.
Imports System.Data.SqlClient
Imports commonfuns.DataProviderLayer


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to this button's events.
    ''' </summary>
    Public WithEvents btnExternalHolding As System.Windows.Forms.Button

    Public WriteOnly Property WaitSignForOrderTrade() As WaitSignCloseStatus
        Set(ByVal value As WaitSignCloseStatus)
            ' Exceptions raised while showing the signs or passing on a close request are caught
            ' here and ignored, whereas CloseWaitSign logs its own.
            Try
                If value = WaitSignCloseStatus.Start Then
                    lblOrderWait.BackColor = Color.Gray
                    lblTradeWait.BackColor = Color.Gray
                    lblNetPositionWait.BackColor = Color.Gray
                    ' The image is loaded only when the file exists; otherwise the label keeps its
                    ' previous image and still appears as a gray square.
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & g_WaitSign) Then
                        ' The old images are held so they can be disposed after the new ones are
                        ' assigned, which releases their handles and the file locks Image.FromFile
                        ' keeps.
                        Dim oldOrderImage As Image = lblOrderWait.Image
                        Dim oldTradeImage As Image = lblTradeWait.Image
                        Dim oldNetPositionImage As Image = lblNetPositionWait.Image
                        lblOrderWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        lblTradeWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        lblNetPositionWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        If oldOrderImage IsNot Nothing Then oldOrderImage.Dispose()
                        If oldTradeImage IsNot Nothing Then oldTradeImage.Dispose()
                        If oldNetPositionImage IsNot Nothing Then oldNetPositionImage.Dispose()
                    End If
                    lblOrderWait.Width = 30
                    lblOrderWait.Height = 30
                    lblTradeWait.Width = 30
                    lblTradeWait.Height = 30
                    lblNetPositionWait.Width = 30
                    lblNetPositionWait.Height = 30
                    ' All three labels share the key "Wait", but each sits on a different tab, so
                    ' CloseWaitSign's per-tab RemoveByKey finds the right one.
                    lblOrderWait.Name = "Wait"
                    lblTradeWait.Name = "Wait"
                    lblNetPositionWait.Name = "Wait"
                    lblOrderWait.BringToFront()
                    lblTradeWait.BringToFront()
                    lblNetPositionWait.BringToFront()
                    TabOrders.Controls.Add(lblOrderWait)
                    grOrders.SendToBack()
                    ' Centres the label on its grid: for a grid 400 wide, 300 high with Top 10,
                    ' Left is 200 - 15 = 185 and Top is 10 + 150 - 15 = 145; Left does not add the
                    ' grid's own Left.
                    lblOrderWait.Left = CInt(grOrders.Width / 2 - lblOrderWait.Width / 2)
                    lblOrderWait.Top = CInt(grOrders.Top + grOrders.Height / 2 - lblOrderWait.Height / 2)
                    lblTradeWait.Left = CInt(grTrades.Width / 2 - lblTradeWait.Width / 2)
                    lblTradeWait.Top = CInt(grTrades.Top + grTrades.Height / 2 - lblTradeWait.Height / 2)
                    lblNetPositionWait.Left = CInt(grNetPos.Width / 2 - lblNetPositionWait.Width / 2)
                    lblNetPositionWait.Top = CInt(grNetPos.Top + grNetPos.Height / 2 - lblNetPositionWait.Height / 2)
                    TabTrades.Controls.Add(lblTradeWait)
                    grTrades.SendToBack()
                    tabNetPositions.Controls.Add(lblNetPositionWait)
                    grNetPos.SendToBack()
                    ' Leaving here stops a start request from falling through to CloseWaitSign.
                    Exit Property
                End If
                If value = WaitSignCloseStatus.StartForHolding Then
                    lblHoldingWait.BackColor = Color.Gray
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & g_WaitSign) Then
                        Dim oldHoldingImage As Image = lblHoldingWait.Image
                        lblHoldingWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        If oldHoldingImage IsNot Nothing Then oldHoldingImage.Dispose()
                    End If
                    lblHoldingWait.Width = 30
                    ' The holdings label is 40 high, so its Top is offset by 20 rather than 15.
                    lblHoldingWait.Height = 40
                    lblHoldingWait.Name = "Wait"
                    lblHoldingWait.BringToFront()
                    tabHoldings.Controls.Add(lblHoldingWait)
                    grHoldings.SendToBack()
                    lblHoldingWait.Left = CInt(grHoldings.Width / 2 - lblHoldingWait.Width / 2)
                    lblHoldingWait.Top = CInt(grHoldings.Top + grHoldings.Height / 2 - lblHoldingWait.Height / 2)
                    Exit Property
                End If
                ' Values other than the two start states are treated as close requests.
                CloseWaitSign(value)
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public WriteOnly Property pLeft() As Object
        Set(ByVal value As Object)
            ' CInt throws for values that cannot convert to Integer, and it rounds a fractional
            ' value that lies halfway to the nearest even integer.
            m_iLeft = CInt(value)
        End Set
    End Property

    Public WriteOnly Property pTop() As Object
        Set(ByVal value As Object)
            m_iTop = CInt(value)
        End Set
    End Property

    Public WriteOnly Property pHeight() As Object
        Set(ByVal value As Object)
            m_iHeight = CInt(value)
        End Set
    End Property

    Public WriteOnly Property pWidth() As Object
        Set(ByVal value As Object)
            m_iwidth = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Removes the wait label only from the one tab matching the close status; any other status
    ''' does nothing.
    ''' </summary>
    Private Sub CloseWaitSign(ByVal Value As WaitSignCloseStatus)
        Dim d As cCloseWaitSign
        Try
            ' Off the UI thread, the method re-enters itself through Invoke, which blocks until
            ' the UI thread has finished the removal.
            If Me.InvokeRequired Then
                d = New cCloseWaitSign(AddressOf CloseWaitSign)
                Me.Invoke(d, New Object() {Value})
                Exit Sub
            End If
            If Value = WaitSignCloseStatus.CloseForOrder Then
                TabOrders.Controls.RemoveByKey("Wait")
            ElseIf Value = WaitSignCloseStatus.CloseForTrade Then
                TabTrades.Controls.RemoveByKey("Wait")
            ElseIf Value = WaitSignCloseStatus.CloseForNetPosition Then
                tabNetPositions.Controls.RemoveByKey("Wait")
            ElseIf Value = WaitSignCloseStatus.CloseForHolding Then
                tabHoldings.Controls.RemoveByKey("Wait")
            End If
        Catch ex As Exception
            ' Failures are logged with the stack trace and full exception text rather than
            ' rethrown.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

End Class
