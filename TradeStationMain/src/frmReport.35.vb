' Handles squaring off open positions from frmReport's net-position grid. Ctrl+A and a click on
' the SquareOffALL column header mark the rows that have a non-zero net quantity and a product not
' starting with S or C. SquareOfAll turns a list of positions into market orders. For each entry
' it looks up scrip details in g_ScripInHash and takes a new local order ID from
' GlobalParam.MxLocalOrderID. It records the order through SavePlaceOrder1, then hands it to an
' OrderSender method chosen by exchange, segment and GlobalParam.UserRole. Cash and derivative
' orders on N or B may be split into slices sized by SliceEnable and Qtylimit, which are read
' right after CheckForSlicing is called with them.
Imports C1.Win.C1Command
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports System.Net.Mail
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports Functions


Imports System.Collections.Generic

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the size of the next derivative slice: Qtylimit when Qty is above a non-zero limit,
    ''' otherwise Qty itself, so a limit of 0 means no cap. With Qtylimit 900, Qty 2500 gives 900
    ''' and Qty 700 gives 700. IIf evaluates both branches before choosing. If an exception is
    ''' caught, the function returns its default of 0.
    ''' </summary>
    Private Function GetQtySliceFO(ByVal Qty As Long) As Long
        Try
            GetQtySliceFO = IIf(Qty > Qtylimit, IIf(Qtylimit = 0, Qty, Qtylimit), Qty)
        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Sub SquareOfAll(ByVal obj As List(Of Custom.SquareOffALL))

        Try
            ' One log file per call, in a Logs folder beside the executable. The yyyyMMddHHmmss
            ' stamp gives calls in different seconds different files.
            Dim sFilename As String = Application.StartupPath & "\Logs\SquareoffOrders" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"

            Dim objs As New OrderSender
            Dim ScripsByExchTypeSym As String = ""
            Dim Series As String = ""
            Dim InstrType As String = ""
            Dim CA_CP As String = ""
            Dim Expiry As Integer
            Dim StrikeRate As Double
            Dim MktLoat As Integer
            Dim iLocalOrderID As Integer = 0

            Dim ISlicedOrderNo As String = ""
            Dim TotSlicedQty As Long = 0
            Dim sentslicedqty As Long = 0
            Dim TotalOrdersSentCnt As Integer = 0
            ' The header line counts every entry passed in, including entries skipped later for a
            ' missing hash key.
            MyFileIO.WriteToFile(sFilename, "Total Number of orders to be sent  :" & obj.Count.ToString & vbCrLf, False)
            For IX As Integer = 0 To obj.Count - 1
                ' The hash key is exchange, segment and scrip code joined with no separator, so N,
                ' C and 22 give the key NC22.
                ScripsByExchTypeSym = obj(IX).sExch & obj(IX).exchtype & obj(IX).scripcode
                ' An entry whose key is missing is skipped entirely: no order, no log line and no
                ' increment of TotalOrdersSentCnt.
                If g_ScripInHash.ContainsKey(ScripsByExchTypeSym) Then
                    objScripsInHash = DirectCast(g_ScripInHash.Item(ScripsByExchTypeSym), ScripMasterForHashTbl)
                    Series = objScripsInHash.Series
                    ' The instrument type comes from the scrip code through getInstrumentType, not
                    ' from the hash entry like the fields around it.
                    InstrType = getInstrumentType(CLng(obj(IX).scripcode))
                    CA_CP = objScripsInHash.CpType
                    Expiry = objScripsInHash.Expiry
                    StrikeRate = objScripsInHash.StrikeRate
                    MktLoat = objScripsInHash.MktLot


                    ' Reserves a local order ID before the branches. Unsliced orders use it with
                    ' ISlicedOrderNo, while the slicing loops take a fresh pair per slice and
                    ' leave this pair unused. The counter is global, so the IDs keep rising across
                    ' calls.
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                    iLocalOrderID = GlobalParam.MxLocalOrderID
                    ' Order number = trimmed request code + ddHHmmssff stamp + ID. Request code AB
                    ' on day 05 at 10:30:15.42 with ID 17 gives AB051030154217.
                    ISlicedOrderNo = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
                    If obj(IX).sExch = "N" Or obj(IX).sExch = "B" Then

                        If obj(IX).exchtype = "C" Then

                            ' Convert.ToInt32 throws on a non-numeric scrip code, which ends the
                            ' whole loop through the Catch. Cash passes Nothing where derivatives
                            ' pass Slot.
                            CheckForSlicing(obj(IX).sExch.Substring(0, 1), obj(IX).exchtype, System.Convert.ToInt32(obj(IX).scripcode), SliceEnable, Qtylimit, Nothing)
                            Dim iQtyCash As Long = Math.Abs(obj(IX).lQty)
                            ' Slicing applies only when it is enabled and the absolute quantity
                            ' exceeds the limit.
                            If SliceEnable AndAlso iQtyCash > Qtylimit Then
                                While iQtyCash > 0
                                    Dim Sendorderst As String = 0
                                    sentslicedqty = 0
                                    TotSlicedQty = 0

                                    ' Each cash slice gets its own iLocalOrderID and
                                    ' ISlicedOrderNo after this call. sentslicedqty and
                                    ' TotSlicedQty are reset before this call and read after it as
                                    ' the slice to send and the running total.
                                    GetQtySlice(iQtyCash, 0, sentslicedqty, TotSlicedQty)
                                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                                    iLocalOrderID = GlobalParam.MxLocalOrderID
                                    ISlicedOrderNo = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID

                                    ' Each slice is recorded with segment C and the running
                                    ' TotSlicedQty before it is sent.
                                    SavePlaceOrder1(iLocalOrderID, True, False, CType(obj(IX).scripcode, Long), "P", obj(IX).sScripName, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), sentslicedqty, 0, 0, "C", TotSlicedQty, obj(IX).sExch, False, obj(IX).sOrderFor, ISlicedOrderNo, Custom.OrderValidity.Day, GetDate())
                                    ' Sliced cash orders always go through
                                    ' CreateAndSend_CashOrderV2, whatever the user role. The last
                                    ' argument is True when sOrderFor is M or P.
                                    objs.CreateAndSend_CashOrderV2(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, sentslicedqty, 0, 0, 0, 0, obj(IX).sExch, Series, TotSlicedQty, True, 0, MyFunc.TextToDouble(0), False, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, obj(IX).sOrderFor, False, "", False, ISlicedOrderNo, GetDate(), obj(IX).sOrderFor = "M" Or obj(IX).sOrderFor = "P")
                                    ' The loop ends once the remaining quantity reaches zero or
                                    ' below.
                                    iQtyCash = iQtyCash - sentslicedqty
                                End While
                            Else
                                ' An unsliced cash order records lQty as passed, with a total
                                ' sliced quantity of 0, under the ID reserved before the branches.
                                SavePlaceOrder1(iLocalOrderID, True, False, CType(obj(IX).scripcode, Long), "P", obj(IX).sScripName, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), MyFunc.TextToDouble(obj(IX).lQty), 0, 0, "C", 0, obj(IX).sExch, False, obj(IX).sOrderFor, ISlicedOrderNo, Custom.OrderValidity.Day, GetDate())


                                ' Client users get the V2 sender and every other role gets the
                                ' plain one. The derivative, currency and commodity branches
                                ' follow the same rule.
                                If GlobalParam.UserRole = Module1.UserRole.Client Then
                                    objs.CreateAndSend_CashOrderV2(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, obj(IX).sExch, Series, 0, 1, 0, MyFunc.TextToDouble(0), False, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, obj(IX).sOrderFor, False, "", False, ISlicedOrderNo, GetDate(), obj(IX).sOrderFor = "M" Or obj(IX).sOrderFor = "P")

                                Else
                                    objs.CreateAndSend_CashOrder(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, obj(IX).sExch, Series, 0, 1, 0, MyFunc.TextToDouble(0), False, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, obj(IX).sOrderFor, False, "", False, ISlicedOrderNo, GetDate())

                                End If
                            End If
                        ElseIf obj(IX).exchtype = "D" Then
                            ' Derivatives pass Slot to CheckForSlicing; slice sizes then come from
                            ' GetQtySliceFO rather than GetQtySlice.
                            CheckForSlicing(obj(IX).sExch.Substring(0, 1), obj(IX).exchtype, obj(IX).scripcode, SliceEnable, Qtylimit, Slot)
                            Dim iQty As Long = Math.Abs(obj(IX).lQty)

                            ' With lQty -2500 and Qtylimit 900, iQty is 2500 and the loop sends
                            ' three orders of 900, 900 and 700, each with its own ID and order
                            ' number.
                            If SliceEnable AndAlso iQty > Qtylimit Then
                                While iQty > 0
                                    Dim Sendorderst As String = 0
                                    sentslicedqty = 0
                                    sentslicedqty = GetQtySliceFO(iQty)
                                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                                    iLocalOrderID = GlobalParam.MxLocalOrderID
                                    ISlicedOrderNo = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
                                    ' Unlike cash slices, derivative slices are recorded with a
                                    ' total sliced quantity of 0.
                                    SavePlaceOrder1(iLocalOrderID, True, False, CType(obj(IX).scripcode, Long), "P", obj(IX).sScripName, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), sentslicedqty, 0, 0, "D", 0, obj(IX).sExch, False, obj(IX).sOrderFor, ISlicedOrderNo, Custom.OrderValidity.Day, GetDate())

                                    If GlobalParam.UserRole = Module1.UserRole.Client Then
                                        objs.CreateAndSend_FOOrderV2(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, sentslicedqty, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, InstrType, Expiry, StrikeRate, CA_CP, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, "", False, ISlicedOrderNo, obj(IX).sOrderFor, 0)
                                    Else
                                        objs.CreateAndSend_FOOrder(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, sentslicedqty, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, InstrType, Expiry, StrikeRate, CA_CP, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, "", False, ISlicedOrderNo, obj(IX).sOrderFor, 0)
                                    End If
                                    ' Subtracting the slice from iQty is what moves the loop
                                    ' toward its end.
                                    iQty = iQty - sentslicedqty
                                End While
                            Else
                                SavePlaceOrder1(iLocalOrderID, True, False, CType(obj(IX).scripcode, Long), "P", obj(IX).sScripName, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), MyFunc.TextToDouble(obj(IX).lQty), 0, 0, "D", 0, obj(IX).sExch, False, obj(IX).sOrderFor, ISlicedOrderNo, Custom.OrderValidity.Day, GetDate())

                                If GlobalParam.UserRole = Module1.UserRole.Client Then
                                    objs.CreateAndSend_FOOrderV2(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, InstrType, Expiry, StrikeRate, CA_CP, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, "", False, ISlicedOrderNo, obj(IX).sOrderFor, 0)
                                Else
                                    objs.CreateAndSend_FOOrder(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, InstrType, Expiry, StrikeRate, CA_CP, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, "", False, ISlicedOrderNo, obj(IX).sOrderFor, 0)
                                End If
                            End If
                        ElseIf obj(IX).exchtype = "U" Then
                            ' Currency orders on N or B are never sliced and do not call
                            ' CheckForSlicing.
                            SavePlaceOrder1(iLocalOrderID, True, False, CType(obj(IX).scripcode, Long), "P", obj(IX).sScripName, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), MyFunc.TextToDouble(obj(IX).lQty), 0, 0, "U", 0, obj(IX).sExch, False, obj(IX).sOrderFor, ISlicedOrderNo, Custom.OrderValidity.Day, GetDate())


                            If GlobalParam.UserRole = Module1.UserRole.Client Then
                                objs.CreateAndSend_CurrOrderV2(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, InstrType, Expiry, StrikeRate, CA_CP, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, "", False, ISlicedOrderNo, obj(IX).sOrderFor, 0)
                            Else
                                objs.CreateAndSend_CurrOrder(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, InstrType, Expiry, StrikeRate, CA_CP, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, "", False, ISlicedOrderNo, obj(IX).sOrderFor, 0)
                            End If
                        End If
                    ElseIf obj(IX).sExch = "M" Then
                        ' On exchange M only segment D sends an order. Other segments on M, and
                        ' exchanges other than N, B and M, fall through to the counter and log
                        ' line without sending.
                        If obj(IX).exchtype = "D" Then
                            SavePlaceOrder1(iLocalOrderID, True, False, CType(obj(IX).scripcode, Long), "P", obj(IX).sScripName, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), MyFunc.TextToDouble(obj(IX).lQty), 0, 0, obj(IX).exchtype, 0, obj(IX).sExch, False, obj(IX).sOrderFor, ISlicedOrderNo, Custom.OrderValidity.Day, GetDate())
                            If GlobalParam.UserRole = Module1.UserRole.Client Then

                                ' Commodity senders take the market lot from the hash entry; the
                                ' other senders do not get it.
                                objs.CreateAndSend_CommOrderV2(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, Expiry, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, MktLoat, Custom.OrderValidity.Day, GetDate(), False, ISlicedOrderNo, obj(IX).sOrderFor)
                            Else
                                objs.CreateAndSend_CommOrder(obj(IX).clientcode, 0, IIf(obj(IX).sBuySell = 0, "BUY", "SELL"), obj(IX).sScripName, obj(IX).lQty, 0, 0, 0, 0, 0, obj(IX).sExch, obj(IX).exchtype, Expiry, True, 0, 0, False, False, obj(IX).scripcode, "N", iLocalOrderID, False, False, False, 0, MktLoat, Custom.OrderValidity.Day, GetDate(), False, ISlicedOrderNo, obj(IX).sOrderFor)
                            End If

                        End If


                    End If

                    ' Counts each entry found in the hash, whether or not a branch above sent an
                    ' order for it.
                    TotalOrdersSentCnt = TotalOrdersSentCnt + 1

                    ' One line per entry even when it was sliced. It carries lQty as passed, a
                    ' literal Y and fixed zero fields, not the slice sizes.
                    MyFileIO.WriteToFile(sFilename, obj(IX).clientcode & "," & IIf(obj(IX).sBuySell = 0, "BUY", "SELL") & "," & obj(IX).scripcode & "," & obj(IX).lQty & "," & obj(IX).sExch & "," & obj(IX).exchtype & "," & "Y" & "," & 0 & "," & 0 & "," & False & "," & 0 & "," & Custom.OrderValidity.Day & "," & obj(IX).sOrderFor & "," & Custom.OrderValidity.Day & "," & GetDate() & "," & " sent orders  :" & TotalOrdersSentCnt.ToString() & vbCrLf, False)

                End If


            Next


            ' The message quotes obj.Count, the number of entries passed in, not
            ' TotalOrdersSentCnt. An empty list gives "No Orders were Sent."
            MsgBox("Squared Off Orders Sent Successfully!" & vbCrLf & IIf(obj.Count <> 0, "Total " & obj.Count & " Order(s) Sent ", "No Orders were Sent."), vbInformation, "Trader Station")
            UserActionLog("Frmreports", "SquareOfAll()", "Clientcode :" & g_ClientCode & " OrderRequestorcode :" & g_OrderRequestCode & "Orders Count :" & obj.Count.ToString)

        Catch ex As Exception

            ' An exception stops the remaining entries. Orders already sent stay sent, and no
            ' success message or action log entry is written.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub grNetPos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grNetPos.KeyDown
        Try

            ' Logged on every key press, before the Ctrl+A check.
            UserActionLog("Frmreports", "grNetPos_KeyDown " & " Squareoff ALL button click of grid", g_ClientCode & " Orderrequestorcode :" & g_OrderRequestCode)

            Dim i As Short
            Dim j As Integer = 0
            If e.Control = True And e.KeyCode = Keys.A Then
                ' The loop stops at RowCount - 2, leaving out the last grid row.
                For i = 0 To grNetPos.RowCount - 2
                    Dim instrname As String = "D"
                    ' A blank product keeps the default D, so the row stays eligible. A product
                    ' cell whose Value is Nothing throws on ToString, and the Catch ends the
                    ' handler.
                    If grNetPos.Rows(i).Cells("Product").Value.ToString.Trim <> "" Then
                        instrname = grNetPos.Rows(i).Cells("Product").Value.ToString.Substring(0, 1)
                        If instrname = "S" Or instrname = "C" Then
                            Continue For
                        End If
                    End If
                    ' Rows with zero net quantity are left as they are, neither checked nor
                    ' cleared.
                    If grNetPos.Rows(i).Cells(m_NetQty).Value = 0 Then
                    Else
                        grNetPos.Rows(i).Cells("SquareOffAll").Value = True
                        j = j + 1
                        Dim drN1 As Boolean = Convert.ToBoolean(grNetPos.Rows(i).Cells("SquareOffAll").Value)
                    End If

                Next
                ' SquareOffAllDefault runs only when at least one row was marked here. Checks
                ' already set on S or C rows are left untouched.
                If j > 0 Then
                    SquareOffAllDefault()
                End If
            End If

        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub grNetPos_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grNetPos.CellClick

    End Sub

    Private Sub grNetPos_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grNetPos.ColumnHeaderMouseClick
        Try

            ' Logged on a click on any column header, not only the SquareOffALL one.
            UserActionLog("Frmreports", "grNetPos_ColumnHeaderMouseClick", "Clientcode :" & g_ClientCode & " Orderrequestorcode :" & g_OrderRequestCode)
            Dim i As Short
            Dim iRow As Object
            Dim jRow As Object
            Dim pnlcount As Integer = 0
            ' Committing any pending checkbox edit first makes the values read below match what
            ' the user sees.
            grNetPos.EndEdit()
            ' A click on any other header does nothing more, because pnlcount stays 0 and no
            ' dialog appears.
            If e.ColumnIndex = grNetPos.Columns("SquareOffALL").Index Then

                Dim iresult As Boolean
                ' iresult becomes True if any visited row is unchecked, so the click checks every
                ' eligible row. It clears them only when all rows were already checked. The scan
                ' skips S, C and zero-quantity rows, as the loop below does.
                For iRow = 0 To grNetPos.RowCount - 2
                    If Convert.ToBoolean(grNetPos.Rows(iRow).Cells("SquareOffALL").EditedFormattedValue) = False AndAlso grNetPos.Rows(iRow).Cells(m_NetQty).Value <> 0 AndAlso Not (grNetPos.Rows(iRow).Cells("Product").Value.ToString.Trim <> "" AndAlso "SC".Contains(grNetPos.Rows(iRow).Cells("Product").Value.ToString.Substring(0, 1))) Then
                        iresult = True
                        Exit For
                    End If
                Next
                ' Applies iresult to every eligible row and selects it. With three eligible rows,
                ' two of them checked, all three become checked and pnlcount is 3. With all three
                ' checked, all three are cleared and pnlcount is still 3.
                For i = 0 To grNetPos.RowCount - 2
                    Dim instrname As String = "D"
                    If grNetPos.Rows(i).Cells("Product").Value.ToString.Trim <> "" Then
                        instrname = grNetPos.Rows(i).Cells("Product").Value.ToString.Substring(0, 1)
                        If instrname = "S" Or instrname = "C" Then
                            Continue For
                        End If
                    End If
                    If grNetPos.Rows(i).Cells(m_NetQty).Value = 0 Then
                    Else
                        pnlcount = pnlcount + 1
                        grNetPos.Rows(i).Cells("SquareOffAll").Value = iresult
                        grNetPos.Rows(i).Selected = True
                    End If
                Next
            End If

            ' The confirmation appears whenever eligible rows exist, both when the click checked
            ' them and when it cleared them.
            If pnlcount > 0 Then
                Dim ans As DialogResult = MessageBox.Show(Me, "You have selected all(" & pnlcount.ToString & ") Open Position for square off at Market Price. Do you wish to proceed?", "Trade Station", MessageBoxButtons.YesNo, _
                                                         MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                ' Any answer other than Yes clears SquareOffAll on every row up to RowCount - 2.
                ' That includes S and C rows and rows checked before the click. The row selection
                ' set above is not undone.
                If ans <> Windows.Forms.DialogResult.Yes Then
                    For jRow = 0 To grNetPos.RowCount - 2
                        grNetPos.Rows(jRow).Cells("SquareOffAll").Value = False
                        Dim dr As Boolean = Convert.ToBoolean(grNetPos.Rows(jRow).Cells("SquareOffAll").Value)

                    Next
                End If
            End If

        Catch ex As Exception

            ' Grid lookups by column name and late-bound comparisons can throw here; the error is
            ' logged and the handler ends.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
