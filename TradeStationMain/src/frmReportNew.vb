' Adds to the report form a handler that squares off every open net position at market price after
' a yes/no confirmation. It walks the net-position grid and skips rows whose product starts with S
' or C or whose net quantity is zero. Each remaining row is flagged in its SquareOffAll cell and
' turned into one Custom.SquareOffALL request. All requests go to SquareOfAll in a single call.
' Declining the prompt clears the flag instead, and any exception is logged and reported in a
' message box.
Imports System.Data.SqlClient
Imports System.Web.Extensions
Imports AppUserRights
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private Sub SquareOffAllDefault()

        Try

            UserActionLog("Frmreports", "SquareOffAllDefault", g_ClientCode + " Orderrequestorcode :" + g_OrderRequestCode)

            Dim iCntr As Int16
            Dim iLoop As Int16
            Dim ExistSqOff As Boolean = False
            Dim sExchange As String
            Dim exchtype As String
            Dim ScripCode As String

            Dim Exch As String
            Dim ordFor As String

            Dim SquareOffall As Custom.SquareOffALL
            Dim SquareOffallList As New List(Of Custom.SquareOffALL)

            ' Nothing happens, not even the prompt, when the user is logged out or no grid row is
            ' current.
            If GlobalParam.AppLoginStatus = False Then
                Exit Sub
            End If

            If grNetPos.CurrentRow Is Nothing Then
                Exit Sub
            End If

            If grNetPos.CurrentRow.Index < 0 Then
                Exit Sub
            End If

            Dim ExistingQty As Integer = 0
            Dim BuySell As Int16
            Dim SqOffResp As DialogResult = vbNo
            SqOffResp = MessageBox.Show(Me, "You have selected all Open Position for square off at Market Price. Do you wish to proceed?", "Trade Station", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)



            If SqOffResp = vbYes Then

                ' Stops one row short of RowCount, so the grid's final row is never read.
                For iLoop = 0 To grNetPos.RowCount - 2

                    ' Rows with an empty Product cell keep the default order-for value "D".
                    ordFor = "D"

                    SquareOffall = New Custom.SquareOffALL

                    BuySell = 0

                    If Not Convert.ToString(grNetPos.Rows(iLoop).Cells("Product").Value).Trim = "" Then

                        ordFor = Convert.ToString(grNetPos.Rows(iLoop).Cells("Product").Value).Substring(0, 1)

                        If ordFor = "S" Or ordFor = "C" Then
                            ' Every visited row raises ExistingQty, whichever branch it takes, so
                            ' the count equals the number of rows walked.
                            ExistingQty += 1
                            Continue For
                        End If

                    End If

                    If grNetPos.Rows(iLoop).Cells(m_NetQty).Value = 0 Then
                        ExistingQty += 1
                    Else
                        grNetPos.Rows(iLoop).Cells("SquareOffAll").Value = True

                        ExistSqOff = Convert.ToBoolean(grNetPos.Rows(iLoop).Cells("SquareOffAll").Value)
                        ExistingQty += 1

                        ' A long position is closed by selling; a short one keeps 0 (buy). For
                        ' example, net -50 becomes a buy of 50 through Math.Abs.
                        If grNetPos.Rows(iLoop).Cells(m_NetQty).Value > 0 Then '0-Buy 1-Sell

                            BuySell = 1
                        End If

                        ' Exch, exchtype and ScripCode get their values only from this call.
                        ScripKeySplit(grNetPos.Rows(iLoop).Cells(m_key).Value, grNetPos.Rows(iLoop).Cells(m_Exchange).Value, Exch, exchtype, ScripCode)

                        SquareOffall.sExch = Exch
                        SquareOffall.exchtype = exchtype
                        SquareOffall.scripcode = ScripCode
                        SquareOffall.sScripName = grNetPos.Rows(iLoop).Cells(m_Name).Value
                        SquareOffall.sBuySell = BuySell
                        SquareOffall.lQty = Math.Abs(CLng(grNetPos.Rows(iLoop).Cells(m_NetQty).Value))
                        SquareOffall.clientcode = g_ClientCode
                        SquareOffall.sOrderFor = ordFor


                        SquareOffallList.Add(SquareOffall)

                    End If
                Next

                ' SquareOfAll is called once for the whole batch, and only when at least one row
                ' qualified.
                If SquareOffallList.Count > 0 Then
                    SquareOfAll(SquareOffallList)
                End If

                SquareOffallList.Clear()

                ' Because every walked row is counted, this message appears only when the loop
                ' read no rows.
                If ExistingQty <= 0 Then
                    MessageBox.Show(Me, "Select atleast one record to Square Off", "TradeStation", MessageBoxButtons.OK)
                End If
            Else

                ' Uses the same row range as the square-off loop.
                For iCntr = 0 To grNetPos.RowCount - 2
                    grNetPos.Rows(iCntr).Cells("SquareOffAll").Value = False
                    ExistSqOff = Convert.ToBoolean(grNetPos.Rows(iCntr).Cells("SquareOffAll").Value)
                Next

            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            MessageBox.Show(Me, "Square Off could not be completed. Please check your open positions.", "TradeStation", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

End Class
