' Shows and removes grey wait-sign labels over the order, trade, net position and holdings grids
' on the report tabs, records position values set from outside, and passes rate updates to the
' form's UI thread. Each wait label is renamed "Wait" and added to its tab when a start value is
' set, and CloseWaitSign later removes it by that key, so a close only works after the matching
' start. UpdatecurrentRate resets the shared m_bReturnValue field, invokes
' UpdatecurrentRate_NonInvoke on the UI thread, and returns whatever that field holds afterwards.
Imports System.Data.SqlClient
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Constants & Delegate and values of delegate and properties"

#End Region '// Constants & Delegate and values of delegate and properties

#Region "Methods"
    ''' <summary>
    ''' Start shows wait signs on the orders, trades and net positions tabs, and StartForHolding
    ''' shows one on the holdings tab. Any other value closes a sign through CloseWaitSign, and
    ''' errors here are swallowed without logging.
    ''' </summary>
    Public WriteOnly Property WaitSignForOrderTrade() As WaitSignCloseStatus
        Set(ByVal Value As WaitSignCloseStatus)
            Try
                If Value = WaitSignCloseStatus.Start Then
                    lblOrderWait.BackColor = Color.Gray
                    lblTradeWait.BackColor = Color.Gray
                    lblNetPositionWait.BackColor = Color.Gray

                    ' The image is loaded only when the file exists; otherwise the labels keep
                    ' their previous image but still turn grey and are shown.
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & g_WaitSign) Then
                        ' The old images are kept so they can be disposed only after the new ones
                        ' are assigned, which releases the file handle Image.FromFile holds open
                        ' for each one.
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
                    ' "Wait" is the key CloseWaitSign passes to RemoveByKey, so renaming a label
                    ' here would leave it on its tab.
                    lblOrderWait.Name = "Wait"
                    lblTradeWait.Name = "Wait"
                    lblNetPositionWait.Name = "Wait"

                    lblOrderWait.BringToFront()

                    lblTradeWait.BringToFront()

                    lblNetPositionWait.BringToFront()
                    ' Adding the label moves it onto the tab, and sending the grid back keeps the
                    ' grid from drawing over it.
                    TabOrders.Controls.Add(lblOrderWait)
                    grOrders.SendToBack()

                    ' The label is centred on the grid, for example width 400, top 20 and height
                    ' 300 give Left 200 - 15 = 185 and Top 20 + 150 - 15 = 155.
                    lblOrderWait.Left = (grOrders.Width / 2) - (lblOrderWait.Width / 2)
                    lblOrderWait.Top = grOrders.Top + (grOrders.Height / 2) - (lblOrderWait.Height / 2)

                    lblTradeWait.Left = (grTrades.Width / 2) - (lblTradeWait.Width / 2)
                    lblTradeWait.Top = grTrades.Top + (grTrades.Height / 2) - (lblTradeWait.Height / 2)


                    lblNetPositionWait.Left = (grNetPos.Width / 2) - (lblNetPositionWait.Width / 2)
                    lblNetPositionWait.Top = grNetPos.Top + (grNetPos.Height / 2) - (lblNetPositionWait.Height / 2)
                    TabTrades.Controls.Add(lblTradeWait)
                    grTrades.SendToBack()

                    tabNetPositions.Controls.Add(lblNetPositionWait)
                    grNetPos.SendToBack()


                ElseIf Value = WaitSignCloseStatus.StartForHolding Then
                    lblHoldingWait.BackColor = Color.Gray

                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & g_WaitSign) Then
                        Dim oldHoldingImage As Image = lblHoldingWait.Image
                        lblHoldingWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        If oldHoldingImage IsNot Nothing Then oldHoldingImage.Dispose()
                    End If

                    lblHoldingWait.Width = 30
                    ' The holdings label is 40 high, so its Top subtracts 20 rather than 15.
                    lblHoldingWait.Height = 40
                    lblHoldingWait.Name = "Wait"


                    lblHoldingWait.BringToFront()




                    tabHoldings.Controls.Add(lblHoldingWait)
                    grHoldings.SendToBack()


                    lblHoldingWait.Left = (grHoldings.Width / 2) - (lblHoldingWait.Width / 2)
                    lblHoldingWait.Top = grHoldings.Top + (grHoldings.Height / 2) - (lblHoldingWait.Height / 2)


                Else
                    ' Every other value, including all the close values, goes to CloseWaitSign.
                    CloseWaitSign(Value)
                End If


            Catch ex As Exception
            End Try
        End Set
    End Property


    ''' <summary>
    ''' The value is stored unchanged as an Object, with no check or conversion, and cannot be read
    ''' back through this property.
    ''' </summary>
    Public WriteOnly Property pLeft() As Object
        Set(ByVal Value As Object)
            m_iLeft = Value
        End Set
    End Property

    Public WriteOnly Property pTop() As Object
        Set(ByVal Value As Object)
            m_iTop = Value
        End Set
    End Property

    Public WriteOnly Property pHeight() As Object
        Set(ByVal Value As Object)
            m_iHeight = Value
        End Set
    End Property

    Public WriteOnly Property pWidth() As Object
        Set(ByVal Value As Object)
            m_iwidth = Value
        End Set
    End Property

    Private Sub CloseWaitSign(ByVal Value As WaitSignCloseStatus)
        Try
            ' When called from a worker thread the method re-runs itself on the UI thread through
            ' Invoke, which waits for it to finish.
            If Me.InvokeRequired Then
                Dim MyDelegate As New cCloseWaitSign(AddressOf CloseWaitSign)
                Me.Invoke(MyDelegate, New Object() {Value})
            Else
                ' RemoveByKey does nothing if the tab holds no control named "Wait", and any value
                ' not listed here is ignored.
                If Value = WaitSignCloseStatus.CloseForOrder Then
                    TabOrders.Controls.RemoveByKey("Wait")

                ElseIf Value = WaitSignCloseStatus.CloseForTrade Then
                    TabTrades.Controls.RemoveByKey("Wait")

                ElseIf Value = WaitSignCloseStatus.CloseForNetPosition Then
                    tabNetPositions.Controls.RemoveByKey("Wait")
                ElseIf Value = WaitSignCloseStatus.CloseForHolding Then
                    tabHoldings.Controls.RemoveByKey("Wait")
                End If


            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Public Function UpdatecurrentRate(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal PrevClose As Double) As Boolean

        Try

            ' The field is reset first so that, if the invoke throws, the caller gets False unless
            ' the field was already set.
            m_bReturnValue = False

            Dim MyDelegate As New cUpdateCurrentRate(AddressOf UpdatecurrentRate_NonInvoke)

            ' This runs synchronously on the UI thread, and the arguments must stay in the
            ' delegate's parameter order.
            Me.Invoke(MyDelegate, New Object() {iScripCode, Exch, ExchType, LastRate, PrevClose})

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return m_bReturnValue


    End Function

#End Region '// Methods

End Class
