' Handles main-window menu and events for historical charts, client mapping, the progress bar and
' the order and trade books. Methods called from worker threads first check InvokeRequired and
' re-invoke themselves on the UI thread through a delegate, so the controls are only touched
' there. The shared list frmOrderBook.ActiveOrderBook ties things together: OpenOorTBook adds each
' new book to it, and the confirmation and report updates walk it to push data into every open
' book. Every handler catches its exceptions and passes them to ErrorLog instead of letting them
' reach the caller.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Windows.Forms.Form
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports System.Security.Cryptography

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the scrip selection form. The chart itself is only opened later, when that form raises
    ''' AddScrips.
    ''' </summary>
    Private Sub mnuHistoricalChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHistorical.Click
        Try
            Call UserActionLog("MainMDI", "mnuHistoricalChart_Click", g_OrderRequestCode)
            ' The frmAddScrip field is passed in. Its AddScrips and FormClosing events are handled
            ' further down in this class.
            OpenScripSelection(frmAddScrip, False)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the selection form reports its chosen scrips. Only the first code is charted, and
    ''' an empty list returns at once.
    ''' </summary>
    Private Sub frmAddScrip_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) Handles frmAddScrip.AddScrips
        Dim drResults() As DataRow = {}
        Dim sFilter As String = ""
        Dim lScripCode As Long = 0
        Try
            If sScripCodes.Count <= 0 Then Exit Sub

            '---Historical Chart
            lScripCode = sScripCodes(0)
            ' The code is quoted inside the filter, so scrip 500325 gives the filter ScripCode
            ' ='500325'.
            sFilter = "ScripCode ='" & lScripCode & "'"
            drResults = GetDataRow(g_DSScripMaster, sFilter)
            ' GetUpperBound(0) is -1 for an empty result, so an unknown scrip opens no chart.
            If drResults.GetUpperBound(0) >= 0 Then
                ' Exchange and name come from the first matching scrip-master row.
                OpenHistoricalChart((lScripCode), drResults(0)("exch"), drResults(0)("Name"), False)
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmAddScrip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles frmAddScrip.FormClosing
        Try
            ' The field is declared for Handles, so setting it to Nothing also unhooks its event
            ' handlers. The next menu click then passes Nothing to OpenScripSelection.
            frmAddScrip = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the message group box. It may be called from any thread.
    ''' </summary>
    Public Sub ShowPopup(ByVal bDisplay As Boolean)
        Dim objDelagate As cbShowPopup
        Try
            'if called from other class delegate is used
            If Me.InvokeRequired Then
                objDelagate = New cbShowPopup(AddressOf ShowPopup)
                ' Invoke is synchronous, so a worker thread waits here until the UI thread has run
                ' this same method with the same argument.
                Me.Invoke(objDelagate, New Object() {bDisplay})
            Else
                grbMessageBox.Visible = bDisplay
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Registers a newly mapped client code and pushes it into any open buy/sell, F&amp;O order and
    ''' reports windows. It is marshalled to the UI thread like ShowPopup.
    ''' </summary>
    Public Sub UpdateClientMapping(ByVal ClientCode As String)
        Dim obDelegate As cUpdateClientMapping
        Try
            If Me.InvokeRequired Then
                obDelegate = New cUpdateClientMapping(AddressOf UpdateClientMapping)
                Me.Invoke(obDelegate, New Object() {ClientCode})
            Else
                ' The IndexOf check keeps the list free of duplicates. A code that is already
                ' known skips the list updates and only refreshes the open windows.
                Dim bNewCode As Boolean = CTCLClientList.IndexOf(ClientCode) < 0
                If bNewCode Then
                    CTCLClientList.Add(ClientCode)
                    ' The Mutual_Fund module is handed the same list reference, so both sides see
                    ' later additions.
                    Mutual_Fund.Module1.CTCLClientList = CTCLClientList
                    g_ClientCodeForAutoFill.add(ClientCode)
                End If
                If objOdinBuySell IsNot Nothing Then
                    If bNewCode Then objOdinBuySell.quavotraClientCode.Text = ClientCode
                    ' The refresh runs even for a known code, so the client box is redrawn on
                    ' every call.
                    objOdinBuySell.quavotraClientCode.Refresh()
                End If
                If OrderFOOdinWin IsNot Nothing Then
                    If bNewCode Then OrderFOOdinWin.quavotraClientCode.Text = ClientCode
                    OrderFOOdinWin.quavotraClientCode.Refresh()
                End If
                If fReports IsNot Nothing Then
                    If bNewCode Then fReports.quavotraClientCode.Text = ClientCode
                    ' The reports window is told about the mapping whether or not the code is new.
                    fReports.UpdateMappClientInfo(ClientCode)
                End If
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the progress bar for a new run of Value units, starting from zero.
    ''' </summary>
    Public Sub SetProgressBarSize(ByVal Value As Long)
        Dim obDelegate As cUSetProgressBarSize
        Try
            If Me.InvokeRequired = True Then
                obDelegate = New cUSetProgressBarSize(AddressOf SetProgressBarSize)
                Me.Invoke(obDelegate, New Object() {Value})
            Else
                ' The position is reset before the new Maximum is set, so the bar starts empty for
                ' each run.
                ProgressBar1.Value = 0
                ProgressBar1.Maximum = Value
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves the progress bar to BytesRead. It expects the same units that SetProgressBarSize used
    ''' for the maximum.
    ''' </summary>
    Public Sub DownloadProgress(ByVal BytesRead As Long)
        Dim obDelegate As cbDownloadProgress
        Try
            If Me.InvokeRequired Then
                obDelegate = New cbDownloadProgress(AddressOf DownloadProgress)
                Me.Invoke(obDelegate, New Object() {BytesRead})
            Else
                ' A value outside Minimum..Maximum, or a Long too large for the Integer property,
                ' throws. That error goes to ErrorLog and the bar stays where it was.
                ProgressBar1.Value = BytesRead
                ' DoEvents lets the bar repaint while the UI thread is busy.
                Application.DoEvents()
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub UpdateScripMaster()
        Try
            ' Dropping the selection form means the next chart request does not reuse the instance
            ' built before the master was updated.
            frmAddScrip = Nothing

            If Me.ObjScript IsNot Nothing Then
                ' The update is forwarded only when that window currently exists.
                ObjScript.UpdateScripMaster()
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub objMapClient_ChnageMapClient(ByVal sClientCode As String) Handles objMapClient.ChnageMapClient
        Try
            ChangeManagerMapping(sClientCode)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the link target through the shell. The End that follows then terminates the whole
    ''' application, so the Catch only sees a failure of Process.Start.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start("www.brokerdownloads.example/setup/TTadvance.exe")
            End
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region "ORDER BOOOK"
    ''' <summary>
    ''' Opens an order or trade book as an MDI child. If the active child is a market watch or snap
    ''' quote, the new book is narrowed to the scrip shown there.
    ''' </summary>
    Private Sub OpenOorTBook(ByVal WindowType As OdinOrderOrTradeWin)
        Dim ObjBook As frmOrderBook
        Dim chldFrm As System.Windows.Forms.Form
        Dim objMw As MarketWatch
        Dim objClientSnap As frmSnapQuote
        Try
            ' The book is created before the terminal lock check. When the terminal is locked,
            ' that instance is dropped without being shown or registered.
            ObjBook = New frmOrderBook
            chldFrm = ActiveMdiChild
            'Checking for terminal lock
            If CheckTerminalLock() Then Exit Sub
            ObjBook.WindowType = WindowType
            ObjBook.MdiParent = Me
            'Taking Marketwatch ScripDetail if it is open
            If chldFrm IsNot Nothing AndAlso chldFrm.Name.ToUpper = "MarketWatch".ToUpper Then
                objMw = chldFrm
                '' Check whether there is any row is selected or not in market watch.
                If objMw.Grid.Selection.r1 > 0 Then
                    If Not objMw.Grid.Rows(objMw.Grid.Selection.r1)("Token") Is Nothing Then
                        ObjBook.ScripCode = objMw.Grid.Rows(objMw.Grid.Selection.r1)("Token")
                        ObjBook.ScripName = objMw.Grid.Rows(objMw.Grid.Selection.r1)("Symbol")
                        ObjBook.Exchange = objMw.Grid.Rows(objMw.Grid.Selection.r1)("Exch")
                        ObjBook.ExchangeType = objMw.Grid.Rows(objMw.Grid.Selection.r1)("Exch Type")
                    End If
                End If
            ElseIf chldFrm IsNot Nothing AndAlso chldFrm.Name.ToUpper = "frmSnapQuote".ToUpper Then
                objClientSnap = chldFrm
                If objClientSnap.ScripCode > 0 Then
                    ObjBook.ScripCode = objClientSnap.ScripCode
                    ObjBook.ScripName = objClientSnap.quavotraName.Text.ToUpper
                    ' Only the first character of the exchange combo text is kept as the exchange.
                    ObjBook.Exchange = objClientSnap.cmbExch.Text.Substring(0, 1)
                    ObjBook.ExchangeType = objClientSnap.ExchType
                End If
            End If
            'Check condition for Order book and Trade Book for all scrip
            If ObjBook.ScripCode = 0 And WindowType = OdinOrderOrTradeWin.TradeBook Then
                ObjBook.Text = "Trade Book [All]"
            End If
            ' Registering the book in the shared list is what lets UpdateConfirmationInOrderWidow
            ' and UpdateReportsForOdinBooks reach it later.
            frmOrderBook.ActiveOrderBook.Add(ObjBook)
            ObjBook.Show()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes an order confirmation into every open order book that accepts the row under
    ''' OdinBookCondition. With bForModify it finds and rewrites the existing list row; otherwise it
    ''' inserts a new row at the top.
    ''' </summary>
    Public Sub UpdateConfirmationInOrderWidow(ByVal DR As DataRow, ByVal bForModify As Boolean, ByVal ExchOrderID As Long, ByVal BrokerOrderID As Integer, ByVal LocalOrderID As Short)
        Dim WinNo As Integer, X As Integer
        Dim lvwitem As ListViewItem
        Dim i As Short = 0
        Dim sColumnName As String = ""
        Dim sUniqueField As Long = 0
        Dim objBook As frmOrderBook
        Dim iColId As Integer = 0
        Dim iStrIndx As Integer = 0
        Try
            'if called from other class delegate is used
            If Me.InvokeRequired Then
                Dim objDelagate As New cUpdateConfirmationInOrderWidow(AddressOf UpdateConfirmationInOrderWidow)
                Me.Invoke(objDelagate, New Object() {DR, bForModify, ExchOrderID, BrokerOrderID, LocalOrderID})
            Else
                WinNo = 0
                For WinNo = 0 To frmOrderBook.ActiveOrderBook.Count - 1
                    objBook = frmOrderBook.ActiveOrderBook(WinNo)
                    ' Trade books are skipped here. They are refreshed through
                    ' UpdateReportsForOdinBooks instead.
                    If objBook.WindowType <> OdinOrderOrTradeWin.TradeBook Then

                        If OdinBookCondition(objBook, DR) = False Then Continue For
                        'Initialze the column name on which find the order 
                        If ExchOrderID > 0 Then
                            sColumnName = "Exchange OrderID"
                            sUniqueField = ExchOrderID
                        ElseIf BrokerOrderID > 0 Then
                            sColumnName = "Broker OrderID"
                            sUniqueField = BrokerOrderID
                        ElseIf LocalOrderID > 0 Then
                            sColumnName = "LocalOrderID"
                            sUniqueField = LocalOrderID
                        End If

                        If bForModify Then
                            If objBook.lstvGrid.Items.Count <= 0 Then Continue For
                            iStrIndx = objBook.lstvGrid.Columns(sColumnName).Index
                            For i = 0 To objBook.lstvGrid.Items.Count - 1
                                ' The match compares cell text with the ID's plain string form.
                                ' The first matching row wins, and the search stops there.
                                If objBook.lstvGrid.Items(i).SubItems(iStrIndx).Text = CStr(sUniqueField) Then
                                    lvwitem = objBook.lstvGrid.Items(i)
                                    Exit For
                                End If
                            Next
                        Else
                            lvwitem = New ListViewItem
                            ' A new ListViewItem already holds one subitem, so adding Count-1 more
                            ' gives one per column. A 20-column list gets 19 added, for 20 in
                            ' total.
                            For X = 0 To objBook.lstvGrid.Columns.Count - 2
                                lvwitem.SubItems.Add("")
                            Next
                            ' Insert at index 0 puts the newest order at the top of the list.
                            objBook.lstvGrid.Items.Insert(0, lvwitem)
                        End If
                        If lvwitem IsNot Nothing Then
                            With objBook.lstvGrid
                                ' Every cell is reached by column key rather than by position, so
                                ' reordering the columns does not break these writes.
                                lvwitem.SubItems(.Columns("ClientCode").Index).Text = DR("ClientCode")
                                lvwitem.SubItems(.Columns("Exchange").Index).Text = DR("Exch")
                                lvwitem.SubItems(.Columns("Exchange Type").Index).Text = DR("ExchType")
                                lvwitem.SubItems(.Columns("ScripCode").Index).Text = CLng(DR("ScripCode"))
                                lvwitem.SubItems(.Columns("Name").Index).Text = DR("ScripName")
                                lvwitem.SubItems(.Columns("B/S").Index).Text = DR("BuySell")
                                lvwitem.SubItems(.Columns("At Market").Index).Text = DR("AtMarket")
                                ' With formatted reports on, the numbers get thousands separators,
                                ' and rates always show two decimals. For example, 1234.5 shows as
                                ' 1,234.50.
                                If (GeneralSetting.FormatedColumnOfReport = True) Then
                                    lvwitem.SubItems(.Columns("Qty").Index).Text = Format(CLng(DR("Qty")), "#,##0")
                                    lvwitem.SubItems(.Columns("Rate").Index).Text = Format(CDbl(DR("Rate")), "#,##0.00")
                                    lvwitem.SubItems(.Columns("Trigger Rate").Index).Text = Format(CDbl(DR("SLTriggerRate")), "#,##0.00")
                                    lvwitem.SubItems(.Columns("Traded Qty").Index).Text = Format(CLng(DR("TradedQty")), "#,##0")
                                    lvwitem.SubItems(.Columns("Pending Qty").Index).Text = Format(CLng(DR("PendingQty")), "#,##0")
                                Else
                                    lvwitem.SubItems(.Columns("Qty").Index).Text = CLng(DR("Qty"))
                                    lvwitem.SubItems(.Columns("Rate").Index).Text = CDbl(DR("Rate"))
                                    lvwitem.SubItems(.Columns("Trigger Rate").Index).Text = CDbl(DR("SLTriggerRate"))
                                    lvwitem.SubItems(.Columns("Traded Qty").Index).Text = CLng(DR("TradedQty"))
                                    lvwitem.SubItems(.Columns("Pending Qty").Index).Text = CLng(DR("PendingQty"))
                                End If

                                ' When the client type is neither 15 nor 16, the Order For cell is
                                ' left as it was.
                                If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                                    lvwitem.SubItems(.Columns("Order For").Index).Text = DR("OrderFor")
                                End If

                                lvwitem.SubItems(.Columns("WtihSL").Index).Text = DR("WithSL")
                                lvwitem.SubItems(.Columns("SL Triggered").Index).Text = DR("SLTriggered")
                                lvwitem.SubItems(.Columns("Status").Index).Text = DR("Status")
                                If GeneralSetting.OrdReqColorSetting = True Then


                                    ' Live statuses (confirmed, partly executed, modified,
                                    ' after-hours placed or modified, SL triggered) share the
                                    ' PENDINGB or PENDINGS colour, chosen by the B/S side.
                                    If lvwitem.SubItems(.Columns("Status").Index).Text = OrdStatusConfByExch Or lvwitem.SubItems(.Columns("Status").Index).Text = OrdStatusPartlyExec Or lvwitem.SubItems(.Columns("Status").Index).Text = "Modified" Or lvwitem.SubItems(.Columns("Status").Index).Text = OrdStatusAHPlaced Or lvwitem.SubItems(.Columns("Status").Index).Text = OrdStatusAHModified Or lvwitem.SubItems(.Columns("Status").Index).Text = OrdStatusSLTriggred Then
                                        If lvwitem.SubItems(.Columns("B/S").Index).Text.Trim = "B" Then
                                            ' Array.IndexOf returns -1 when the setting has no
                                            ' such entry. In that case the back colour is left
                                            ' unchanged while the fore colour still turns white.
                                            iColId = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                            If iColId >= 0 Then lvwitem.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(iColId)
                                        Else
                                            iColId = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                            If iColId >= 0 Then lvwitem.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(iColId)
                                        End If
                                        lvwitem.ForeColor = Color.White
                                    Else
                                        lvwitem.ForeColor = Color.White
                                        ' Any other status is looked up by its upper-cased text,
                                        ' so a status such as Traded uses the colour stored under
                                        ' TRADED.
                                        iColId = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, lvwitem.SubItems(.Columns("Status").Index).Text.ToUpper)
                                        If iColId >= 0 Then lvwitem.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(iColId)
                                    End If
                                End If

                                lvwitem.SubItems(.Columns("Broker OrderID").Index).Text = CLng(DR("BrokerOrderId"))
                                lvwitem.SubItems(.Columns("Exchange OrderID").Index).Text = DR("ExchOrderId")
                                ' ExchOrderTime is a count of seconds since 1980. "HH" is the
                                ' 24-hour clock, so 14:05:09 shows as 14:05:09.
                                lvwitem.SubItems(.Columns("Exchange Time").Index).Text = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(DR("ExchOrderTime"))), "HH:mm:ss")

                                ' A null validity leaves both validity cells as they were. Only
                                ' GTD fills the date cell; every other known validity clears it.
                                If Not IsDBNull(DR("OrderValidity")) Then
                                    If DR("OrderValidity") = Custom.OrderValidity.Day Then
                                        lvwitem.SubItems(.Columns("OrderValidity").Index).Text = "DAY"
                                        lvwitem.SubItems(.Columns("OrderValidityDate").Index).Text = ""
                                    ElseIf DR("OrderValidity") = Custom.OrderValidity.EOS Then
                                        lvwitem.SubItems(.Columns("OrderValidity").Index).Text = "EOS"
                                        lvwitem.SubItems(.Columns("OrderValidityDate").Index).Text = ""
                                    ElseIf DR("OrderValidity") = Custom.OrderValidity.GTC Then
                                        lvwitem.SubItems(.Columns("OrderValidity").Index).Text = "GTC"
                                        lvwitem.SubItems(.Columns("OrderValidityDate").Index).Text = ""
                                    ElseIf DR("OrderValidity") = Custom.OrderValidity.GTD Then
                                        lvwitem.SubItems(.Columns("OrderValidity").Index).Text = "GTD"
                                        lvwitem.SubItems(.Columns("OrderValidityDate").Index).Text = Format(CDate(DR("OrderValidityUpTo")), "dd/MM/yyyy")
                                    ElseIf DR("OrderValidity") = Custom.OrderValidity.IOC Then
                                        lvwitem.SubItems(.Columns("OrderValidity").Index).Text = "IOC"
                                        lvwitem.SubItems(.Columns("OrderValidityDate").Index).Text = ""
                                    End If
                                End If

                                lvwitem.SubItems(.Columns("LocalOrderID").Index).Text = DR("LocalOrderId")
                                ' The unique ID cell is written only when the row has a value, so
                                ' a modified row keeps its earlier ID if the new one is null.
                                If Not IsDBNull(DR("UniqueOrderID")) Then
                                    lvwitem.SubItems(.Columns("UniqueOrderID").Index).Text = DR("UniqueOrderID")
                                End If
                            End With
                        End If
                    End If
                Next
                ' Pending window messages are pumped once every book has been written.
                Application.DoEvents()
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the open books and net position windows after order or trade events. UpdateWindow
    ''' selects which kinds of window are refreshed.
    ''' </summary>
    Public Sub UpdateReportsForOdinBooks(ByVal UpdateWindow As UpdateOdinReport, ByVal sClientCode As String)
        Dim WinNo As Integer = 0
        Dim i As Integer
        Dim objBook As frmOrderBook
        Dim objIntegratedNet As frmIntegratedNet
        Dim objNetPos As frmOdinNetposition
        Try
            'if called from other class then delegate is raised
            If Me.InvokeRequired Then
                Dim objDelagate As New dUpdateReportsForOdinBooks(AddressOf UpdateReportsForOdinBooks)
                Me.Invoke(objDelagate, New Object() {UpdateWindow, sClientCode})
            Else
                For WinNo = 0 To frmOrderBook.ActiveOrderBook.Count - 1
                    objBook = frmOrderBook.ActiveOrderBook(WinNo)
                    ' Order books reload only for ORDERREPORT. Trade books reload for ALL or
                    ' TRADEREPORT, so ALL does not reload the order book lists.
                    If objBook.WindowType = OdinOrderOrTradeWin.OrderBook And UpdateWindow = UpdateOdinReport.ORDERREPORT Then
                        objBook.UpdateOrderBookReport()
                    ElseIf objBook.WindowType = OdinOrderOrTradeWin.TradeBook And (UpdateWindow = UpdateOdinReport.ALL Or UpdateWindow = UpdateOdinReport.TRADEREPORT) Then
                        objBook.UpdateOrderBookReport()
                    End If

                    'Re-Intializing the buy and sell value after each order complete
                    If objBook.WindowType = OdinOrderOrTradeWin.OrderBook And (UpdateWindow = UpdateOdinReport.ALL Or UpdateWindow = UpdateOdinReport.TRADEREPORT) Then
                        objBook.DisAvgBuySellAfterTradeComplete()
                    End If
                Next

                ' The net position windows depend only on trades, so they rebuild just for ALL or
                ' TRADEREPORT.
                If UpdateWindow = UpdateOdinReport.ALL Or UpdateWindow = UpdateOdinReport.TRADEREPORT Then
                    For i = 0 To frmIntegratedNet.ArrActiveIntNetpostion.Count - 1
                        objIntegratedNet = frmIntegratedNet.ArrActiveIntNetpostion(i)
                        ' Each integrated net position window is rebuilt with the same fixed
                        ' arguments, whatever sClientCode was passed.
                        objIntegratedNet.CreateNetPosition("", 0, -1)
                    Next

                    WinNo = 0

                    For i = 0 To frmOdinNetposition.ActiveNetPostion.Count - 1
                        objNetPos = frmOdinNetposition.ActiveNetPostion(i)
                        ' Each open net position window reloads its data in full.
                        objNetPos.LoadFunction()
                    Next
                End If
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
End Class
