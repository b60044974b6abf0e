' Re-subscribes market-watch scrips for broadcast rates after the server connection returns,
' validates basket orders and dispatches them by exchange segment, fetches non-POA depository
' holdings from a web service, and runs a few window and order-book refresh tasks. RequestForRate
' packs pipe-delimited "token|exch|exchtype" entries into fixed 100-slot ScripDetailRequest
' structs, registers each batch with AddRequestedScripCode and sends it over the TCP wrapper, and
' ScripRequestOnReConnect drives it from each open MarketWatch window. UploadBasketOrder collects
' validation failures into one pipe-separated string, and only when that string is empty does it
' save the order locally and pass it to the OrderSender routine for its exchange and type.
' GetNonPoaDPHolding fills g_NonPoaHoldingList, which UploadBasketOrder reads to refuse some
' delivery sells. RequestForSpreadOrderAllClient clears shared order and trade DataSets under
' locks before asking the server for the books of all clients.
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32
Imports System.Threading
Imports System.Data.OleDb
Imports System.Net
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Runtime.InteropServices
Imports TcpWraper
Partial Module modWindows

#Region "Scrip request on re-connect to server when connection is breaked in between"

    ''' <summary>
    ''' Each ArrayList item is split on "|", with the token at index 0, the exchange character at 1
    ''' and the exchange type at 2. For example, "500325|B|C" gives token 500325, Exch 'B' and
    ''' ExchType 'C'. Entries whose token is 0 or below, or that RightsForBCast rejects, are
    ''' skipped. The whole loop sits inside one Try, so a malformed entry stops every remaining
    ''' batch.
    ''' </summary>
    Public Sub RequestForRate(ScripArr As ArrayList, isFoScrip As Boolean)
        Try
            Dim objScripReq As Custom.ScripDetailRequest = New Custom.ScripDetailRequest()
            ReDim objScripReq.ScripMktDetails(99)
            Dim i As Integer
            Dim j As Short

            ' VSAT connections return here, before any request is built or sent.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then Exit Sub

            objScripReq.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
            ' MsgLen comes from the marshalled size of the whole struct, not from NoOfScrips, so
            ' every batch carries the same length however many slots are filled.
            objScripReq.MsgHeader.MsgLen = Marshal.SizeOf(objScripReq)
            Dim Exch As Char
            Dim ExchType As Char
            Dim strToken As String
            Dim Data As Byte()
            If ScripArr.Count > 0 Then
                j = 0
                For i = 0 To ScripArr.Count - 1
                    Exch = CChar(ScripArr(i).ToString.Split("|")(1))
                    ExchType = CChar(ScripArr(i).ToString.Split("|")(2))
                    strToken = ScripArr(i).ToString.Split("|")(0)

                    ' CDbl throws on a non-numeric token, which jumps to the Catch and abandons
                    ' the rest of the list.
                    If CDbl(strToken) <= 0 Then Continue For
                    If RightsForBCast(Exch, ExchType) = False Then Continue For

                    ' A batch holds 100 entries, indexes 0 to 99. A full batch is sent with
                    ' DownloadComplete 0 only when a further entry comes. For 250 valid scrips
                    ' this sends 100 and 100 with flag 0, then 50 with flag 1.
                    If j < 100 Then
                        objScripReq.ScripMktDetails(j).Token = CUInt(strToken)
                        objScripReq.ScripMktDetails(j).Exch = Asc(Exch)
                        objScripReq.ScripMktDetails(j).ExchType = Asc(ExchType)
                        j = j + 1
                    Else
                        objScripReq.NoOfScrips = j
                        objScripReq.DownloadComplete = 0
                        ' BuildByteArr serializes the current struct into Data, and
                        ' AddRequestedScripCode records the batch's scrips before the bytes are
                        ' sent.
                        Data = Functions.MyFunc.BuildByteArr(Data, objScripReq)
                        AddRequestedScripCode(objScripReq)

                        If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                            WebSerMethod.UDP_BroadCast_Scrip(Data, 1)
                        Else
                            TCPWraper.SendDataToServer(Data, "ScripRequestOnReConnect RequestForRate")
                            frmMDI.WriteSys("Scrip request send1. " & CStr(objScripReq.NoOfScrips), False, False)
                        End If

                        ' ReDim zeroes all 100 slots, so the new batch has no stale entries from
                        ' the one just sent. The entry that triggered the send then becomes slot 0
                        ' of the new batch.
                        ReDim objScripReq.ScripMktDetails(99)
                        j = 0
                        objScripReq.ScripMktDetails(j).Token = CUInt(strToken)
                        objScripReq.ScripMktDetails(j).Exch = Asc(Exch)
                        objScripReq.ScripMktDetails(j).ExchType = Asc(ExchType)
                        j = j + 1
                    End If
                Next

                ' j is 0 here only when no entry was valid; otherwise the last batch, full or
                ' not, carries DownloadComplete 1.
                If j = 0 Then Exit Sub
                objScripReq.NoOfScrips = j
                objScripReq.DownloadComplete = 1

                Data = Functions.MyFunc.BuildByteArr(Data, objScripReq)
                AddRequestedScripCode(objScripReq)

                If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    WebSerMethod.UDP_BroadCast_Scrip(Data, 1)
                Else
                    TCPWraper.SendDataToServer(Data, "ScripRequestOnReConnect RequestForRate Scrip request send2")
                    frmMDI.WriteSys("Scrip request send2. " & CStr(objScripReq.NoOfScrips), False, False)
                End If

                j = 0
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while TCPWraper reports a connected server. It walks the MDI children and calls
    ''' RequestForRate for every MarketWatch window that has scrips in m_ScripCodes1. Chart windows
    ''' instead look up a scrip-master row through GetDataRow.
    ''' </summary>
    Public Sub ScripRequestOnReConnect()
        Dim frmMW As MarketWatch
        Dim g_RequestedScrip_Depth() As DataRow
        Try
            ' A failure while constructing this MarketWatch is ignored; the variable is replaced
            ' whenever a matching child window is found.
            frmMW = New MarketWatch
        Catch ex As Exception
        End Try

        Dim bAlreadyPresent As Boolean = False
        Try
            If TCPWraper.IsServerConnected = False Then Exit Sub

            For Each fChild As Form In frmMDI.MdiChildren
                ' Names are compared in upper case, so any casing of "MarketWatch" matches. Every
                ' matching window is re-requested separately, so a scrip held by two watch windows
                ' is sent twice.
                If fChild.Name.ToUpper = "MarketWatch".ToUpper() Then
                    frmMW = CType(fChild, MarketWatch)
                    If frmMW.m_ScripCodes1.Count > 0 Then
                        RequestForRate(frmMW.m_ScripCodes1, False)
                        If Not IsNothing(g_RequestedScrip_Depth) AndAlso g_RequestedScrip_Depth.GetUpperBound(0) >= 0 Then
                            RequestForRate(g_RequestedScrip_Depth, False)
                        End If
                    End If
                ElseIf fChild.Name.ToUpper = "frmChart".ToUpper() Then
                    ' bAlreadyPresent stays False until a chart window finds a master row. After
                    ' that, later chart windows skip the lookup altogether.
                    If bAlreadyPresent = False Then
                        Dim sFilter As String = ""
                        Dim iScripCode As Long
                        sFilter = "ScripCode=" & iScripCode
                        Dim drr() As DataRow = GetDataRow(g_DSScripMaster, sFilter, "")
                        ' When the scrip master has no matching row, this window is skipped and
                        ' the loop goes on to the remaining windows.
                        If drr.GetUpperBound(0) < 0 Then Continue For
                        bAlreadyPresent = True
                    End If
                End If
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the token is a key in g_RequestedScrip1 and alBCastdata1 holds a key
    ''' made of token, exchange and exchange type joined with no separator. For example, "1234", "N"
    ''' and "C" give the key "1234NC".
    ''' </summary>
    Private Function FetchRateFromHashTable(ByVal Exch As String, ByVal ExchType As String, ByVal Token As String) As Boolean
        Dim RetVal As Boolean = False
        If g_RequestedScrip1.ContainsKey(Token) = True Then
            If alBCastdata1.ContainsKey(Token & Exch & ExchType) = True Then

                Dim objBcastData As BcastData = CType(alBCastdata1.Item(Token & Exch & ExchType), BcastData)
                For Each fChild As Form In frmMDI.MdiChildren
                    If fChild.Name = "frmOdinNetposition" Then
                    ElseIf fChild.Name = "frmIntegratedNet" Then
                    End If
                Next
                RetVal = True
            Else
                RetVal = False
            End If
        Else
            RetVal = False
        End If
        Return RetVal
    End Function
#End Region

    ''' <summary>
    ''' Returns "" once the order is accepted and dispatched, and otherwise a string of messages
    ''' that each end in "|". For example, side "X" with quantity 0 gives " Invalid Buy/Sell
    ''' Parameter. | Invalid Quantity. |". Most checks append and carry on, so one call reports
    ''' every problem. An unknown scrip and the non-POA holding check return at once. An exception
    ''' returns its own text, so the result is never empty on failure.
    ''' </summary>
    Public Function UploadBasketOrder(ByVal sClientCode As String, ByVal sBuySell As String, ByVal lScripCode As Long, ByVal iQty As Integer,
                       ByVal sExch As String, ByVal sExchType As String, ByVal bIsAtMarket As Boolean, ByVal dPrice As Double,
                       ByVal lDisQty As Integer, ByVal bIsSL As Boolean, ByVal dSLPrice As Double, ByVal bIOC As Boolean,
                       ByVal IntradayDelivery As String, ByVal bGTC As Boolean, ByVal OrderValidity As String, ByVal OrderValidityDate As Date, ByVal sALIASCode As String)
        Dim skey As String = ""
        Dim sScrpName As String = ""
        Dim sSecType As String = ""
        Dim lExpDate As Long
        Dim iStrike As Long
        Dim sCPType As String = ""
        Dim sInstType As String = ""

        Dim sErrorStr As String = ""
        Try
            ' With the Client role, only the logged-in client's own code may be uploaded; the
            ' file's code is upper-cased before the comparison.
            If GlobalParam.UserRole = UserRole.Client And g_ClientCode <> sClientCode.ToUpper Then
                sErrorStr = sErrorStr + " Invalid Client code. Client code in file did not match" & "|"
            End If
            ' With client type 6, the proprietary ID is refused; unlike the other client checks,
            ' this comparison uses the code as passed.
            If GlobalParam.iClientType = 6 And sClientCode = g_PropriteryIDEQ Then
                sErrorStr = sErrorStr + " Cannot place for proprietary Client. " & "|"
            End If
            If GlobalParam.UserRole = UserRole.Dealer Then
                ' Dealers may upload only for codes present in CTCLClientList, after trimming and
                ' upper-casing.
                If CTCLClientList.IndexOf(Trim(sClientCode.ToUpper)) < 0 Then
                    sErrorStr = sErrorStr + " Invalid Client code. " & "|"
                End If
            End If
            ' The side is trimmed and upper-cased here, so later "B"/"S" tests also accept input
            ' such as "b" or " s".
            sBuySell = Trim(sBuySell.ToUpper)
            If Trim(sBuySell.ToUpper) <> "B" And Trim(sBuySell.ToUpper) <> "S" Then
                sErrorStr = sErrorStr + " Invalid Buy/Sell Parameter. " & "|"
            End If

            If iQty <= 0 Then
                sErrorStr = sErrorStr + " Invalid Quantity. " & "|"
            End If
            If dPrice < 0 Then
                sErrorStr = sErrorStr + " Invalid Rate. " & "|"
            End If
            ' iQty / 100 * 10 is a floating division rounded to Integer on assignment, which gives
            ' about 10% of the quantity. For iQty 1000 this is 100, so a nonzero disclosed
            ' quantity must lie from 100 to 1000. For iQty 55, 5.5 rounds to 6. A disclosed
            ' quantity of 0 skips the check, and any negative value fails it.
            Dim iQtywithper As Integer = iQty / 100 * 10
            If (lDisQty > 0 Or lDisQty < 0) AndAlso (lDisQty > iQty Or iQtywithper > lDisQty) Then
                sErrorStr = sErrorStr + " Invalid Dis Quantity. " & "|"
            End If

            ' Trigger checks apply only to limit orders: a buy trigger may not exceed the limit
            ' and a sell trigger may not be below it. For a buy at 100, a trigger of 101 is
            ' rejected and 99 passes. A negative trigger is always rejected.
            If bIsAtMarket = False Then
                'Stop Loss Price Validation
                If dSLPrice > 0 Then
                    If sBuySell = "B" Then
                        If dSLPrice > dPrice Then
                            sErrorStr = sErrorStr + " Invalid StopLoss Price for Buy. " & "|"
                        End If
                    ElseIf sBuySell = "S" Then
                        If dSLPrice < dPrice Then
                            sErrorStr = sErrorStr + " Invalid StopLoss Price for Sell. " & "|"
                        End If
                    End If
                ElseIf dSLPrice < 0 Then
                    sErrorStr = sErrorStr + " Invalid StopLoss Price. " & "|"
                End If
            End If

            ' When IOC is combined with both a trigger and a disclosed quantity, only the SL
            ' message is added.
            If dSLPrice > 0 And bIOC = True Then
                sErrorStr = sErrorStr + "IOC not allowed with SL. " & "|"
            ElseIf lDisQty > 0 And bIOC = True Then
                sErrorStr = sErrorStr + "IOC not allowed with Dis Qty. " & "|"
            End If
            ' The key is the trimmed exchange, then the trimmed type, then the scrip code; for
            ' example, "N", "C" and 2885 give "NC2885". A missing key returns the errors gathered
            ' so far, because every later check needs the scrip record.
            skey = sExch.Trim() & sExchType.Trim() & lScripCode
            If g_ScripInHash.ContainsKey(skey) = False Then
                sErrorStr = sErrorStr + " Scrip not found. " & "|"
                Return sErrorStr
            End If
            ' objScripsInHash is not declared in this method, so the looked-up record is kept in
            ' shared state that the rest of this call reads.
            objScripsInHash = CType(g_ScripInHash(skey), ScripMasterForHashTbl)
            ' For a non-POA client, a cash-segment delivery sell is refused when the first row of
            ' g_NonPoaHoldingList with this scrip's ISIN has both MarginQty and PayinQty nonzero.
            ' That list is filled by GetNonPoaDPHolding, and only its first matching row is
            ' examined.
            If (sExchType = "C" AndAlso
             IsNothing(g_NonPoaHoldingList) = False) And
             Trim(sBuySell.ToUpper) = "S" And
             g_IsNONPOAClient And
           IntradayDelivery = "D" Then
                Dim DPHoldings = g_NonPoaHoldingList.Where(Function(x) x.ISIN = objScripsInHash.ISIN).ToList()
                If DPHoldings.Count > 0 AndAlso DPHoldings(0).MarginQty <> 0 AndAlso DPHoldings(0).PayinQty <> 0 Then
                    sErrorStr = sErrorStr + " Your POA is not mapped, contact RM or select Holdings>Non-POA Holdings to sell. " & "|"
                    Return sErrorStr
                End If
            End If

            Dim DlimitPrice As Double
            Dim DTriggerPrice As Double
            ' For exchange "N" with type "U", prices are multiplied by 100000 before the tick
            ' checks, so 82.2525 becomes 8225250. Every other segment is checked with the prices
            ' as given.
            If sExch.Trim() = "N" And sExchType.Trim() = "U" Then
                DlimitPrice = dPrice * 100000
                DTriggerPrice = dSLPrice * 100000
            Else
                DlimitPrice = dPrice
                DTriggerPrice = dSLPrice
            End If
            ' TickSize is converted with CInt, so a fractional tick size is rounded before the
            ' multiple check.
            If IsMultipleOfTick(DlimitPrice, CInt(objScripsInHash.TickSize), sExch.Trim(), sExchType.Trim()) = False Then
                sErrorStr = sErrorStr + " Limit price not in multiple of tick size. " & "|"
            End If

            If IsMultipleOfTick(DTriggerPrice, CInt(objScripsInHash.TickSize), sExch.Trim(), sExchType.Trim()) = False Then
                sErrorStr = sErrorStr + " Trigger price not in multiple of tick size. " & "|"
            End If
            sScrpName = objScripsInHash.Name
            Dim Validity As Custom.OrderValidity
            ' An OrderValidity text that matches none of these branches leaves Validity at the
            ' enum's zero value.
            If OrderValidity = "DAY" Then
                Validity = Custom.OrderValidity.Day
            ElseIf OrderValidity = "GTD" Then
                Validity = Custom.OrderValidity.GTD
            ElseIf OrderValidity = "GTC" Then
                Validity = Custom.OrderValidity.GTC
            ElseIf OrderValidity = "IOC" Then
                Validity = Custom.OrderValidity.IOC
            ElseIf OrderValidity = "EOS" Then
                Validity = Custom.OrderValidity.EOS
            ElseIf OrderValidity = "FOK" Then
                Validity = Custom.OrderValidity.FOK
            ElseIf OrderValidity = "VTD" Then
                Validity = Custom.OrderValidity.VTD
            End If
            ' The lot check covers only these pairs: M/D, N/X, N/U, M/U, B/U and N/S. MktLot is
            ' trimmed and converted implicitly for Mod, so quantity 75 with lot 25 passes and 80
            ' fails.
            If (objScripsInHash.Exch = "M" And objScripsInHash.Exchtype = "D") Or (objScripsInHash.Exch = "N" And objScripsInHash.Exchtype = "X") Or (objScripsInHash.Exch = "N" And objScripsInHash.Exchtype = "U") Or (objScripsInHash.Exch = "M" And objScripsInHash.Exchtype = "U") Or (objScripsInHash.Exch = "B" And objScripsInHash.Exchtype = "U") Or (objScripsInHash.Exch = "N" And objScripsInHash.Exchtype = "S") Then
                If iQty Mod Trim(objScripsInHash.MktLot) <> 0 Then
                    sErrorStr = sErrorStr + " Invalid Lot size. " & "|"
                End If
            End If
            ' Returning here, before the counter increment below, means a rejected order uses no
            ' local order ID.
            If sErrorStr <> "" Then
                Return sErrorStr
            End If
            sSecType = Trim(objScripsInHash.Series)
            Dim strlocalOrderID As String = ""
            ' The incremented MxLocalOrderID goes both to SavePlaceOrder1 and to the sender, so
            ' both see the same number. strlocalOrderID is the request code followed by day, hour,
            ' minute, second and hundredths digits and then that counter.
            GlobalParam.MxLocalOrderID += 1
            strlocalOrderID = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
            ' g_ClientCode is overwritten with the uploaded code, and the Client-role check at the
            ' top of later calls compares against this new value.
            g_ClientCode = sClientCode.ToUpper
            sBuySell = IIf(sBuySell = "B", "BUY", "SELL")
            ' Dispatch is by exchange and type. Cash C goes to the cash sender, U to the currency
            ' sender and D to the derivatives sender, while M/D, M/U and N/X go to the commodity
            ' sender. Each branch saves the order with SavePlaceOrder1 under "P" before calling
            ' its async sender. Any other pair passes validation and returns "" with nothing saved
            ' or sent.
            If (sExch = "N" And sExchType = "C") Or (sExch = "B" And sExchType = "C") Then
                Dim objOrderSender As New OrderSender
                SavePlaceOrder1(GlobalParam.MxLocalOrderID, bIsAtMarket, bIsSL, lScripCode, "P", sScrpName, sBuySell, iQty, dPrice, dSLPrice, sExchType, lDisQty, sExch, False, IntradayDelivery, strlocalOrderID, Validity, OrderValidityDate, "", 0, 0, 0, 0)
                objOrderSender.CreateAndSend_CashOrderV2Async(sClientCode, 0, sBuySell, sScrpName, iQty, 0, 0, 0, 0, sExch, sSecType, lDisQty, bIsAtMarket, dPrice, dSLPrice, bIOC, bGTC, bIsSL, lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, IntradayDelivery, False, "", False, strlocalOrderID, OrderValidityDate)

            ElseIf (sExch = "N" And sExchType = "U") Or (sExch = "B" And sExchType = "U") Then
                ' The currency and derivative branches take instrument type, expiry, strike and
                ' call/put type from the scrip record. CLng rounds a fractional strike.
                sInstType = getInstrumentType(lScripCode)
                lExpDate = CLng(objScripsInHash.Expiry)
                iStrike = CLng(objScripsInHash.StrikeRate)
                sCPType = objScripsInHash.CpType
                Dim objOrderSender As New OrderSender
                SavePlaceOrder1(GlobalParam.MxLocalOrderID, bIsAtMarket, bIsSL, lScripCode, "P", sScrpName, sBuySell, iQty, dPrice, dSLPrice, sExchType, lDisQty, sExch, False, IntradayDelivery, strlocalOrderID, Validity, OrderValidityDate, "", 0, 0, 0, 0)
                objOrderSender.CreateAndSend_CurrOrderV2Async(sClientCode, 0, sBuySell, sScrpName, iQty, 0, 0, 0, 0, sExch, sExchType, sInstType, lExpDate, iStrike, sCPType, bIsAtMarket, dPrice, dSLPrice, bIOC, bIsSL, lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, sALIASCode, False, strlocalOrderID, IntradayDelivery, lDisQty)

            ElseIf (sExch = "N" And sExchType = "D") Or (sExch = "B" And sExchType = "D") Then
                sInstType = getInstrumentType(lScripCode)
                lExpDate = CLng(objScripsInHash.Expiry)
                iStrike = CLng(objScripsInHash.StrikeRate)
                sCPType = objScripsInHash.CpType
                Dim objOrderSender As New OrderSender
                SavePlaceOrder1(GlobalParam.MxLocalOrderID, bIsAtMarket, bIsSL, lScripCode, "P", sScrpName, sBuySell, iQty, dPrice, dSLPrice, sExchType, lDisQty, sExch, False, IntradayDelivery, strlocalOrderID, Validity, OrderValidityDate, "", 0, 0, 0, 0)
                objOrderSender.CreateAndSend_FOOrderV2Async(sClientCode, 0, sBuySell, sScrpName, iQty, 0, 0, 0, 0, sExch, sExchType, sInstType, lExpDate, iStrike, sCPType, bIsAtMarket, dPrice, dSLPrice, bIOC, bIsSL, lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, sALIASCode, False, strlocalOrderID, IntradayDelivery, lDisQty)

            ElseIf (sExch = "M" And sExchType = "D") OrElse (sExch = "M" And sExchType = "U") OrElse (sExch = "N" And sExchType = "X") Then
                ' Unlike the other senders, the commodity sender receives Validity and
                ' OrderValidityDate, and it takes lDisQty right after the quantity.
                lExpDate = CLng(objScripsInHash.Expiry)
                Dim OrderOBject As New OrderSender
                SavePlaceOrder1(GlobalParam.MxLocalOrderID, bIsAtMarket, bIsSL, lScripCode, "P", sScrpName, sBuySell, iQty, dPrice, dSLPrice, sExchType, lDisQty, sExch, False, IntradayDelivery, strlocalOrderID, Validity, OrderValidityDate, "", 0, 0, 0, 0)
                OrderOBject.CreateAndSend_CommOrderV2Async(sClientCode, 0, sBuySell, sScrpName, iQty, lDisQty, 0, 0, 0, 0, sExch, sExchType, lExpDate, bIsAtMarket, dPrice, dSLPrice, bIOC, bIsSL, lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, 0, Validity, OrderValidityDate, False, strlocalOrderID, IntradayDelivery)
            End If
            Return ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ex.ToString()
        End Try
    End Function
    ''' <summary>
    ''' Posts a JSON DPHoldingReq to MServiceURL plus "/GetDPHolding" with user and password headers
    ''' and the shared cookie container. The reply is read as Windows-1252 text and deserialized
    ''' with JavaScriptSerializer. Any failure is logged, and g_NonPoaHoldingList keeps its previous
    ''' value.
    ''' </summary>
    Public Function GetNonPoaDPHolding(ByVal ClientCode As String)
        Try
            ' Assigning this property replaces the protocol set for the whole process, so it
            ' affects every later ServicePointManager-based request as well.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim req As HttpWebRequest = DirectCast(WebRequest.Create(WebSerMethod.MServiceURL & "/GetDPHolding"), HttpWebRequest)
            Dim objRec As Custom.DPHoldingReq = New Custom.DPHoldingReq()
            objRec.head.appName = "5PTRADE"
            objRec.head.appVer = "1.0"
            objRec.head.key = WebSerMethod.HeaderKey
            objRec.head.requestCode = "5PDPHolding"
            objRec.head.osName = "WINDOWS"
            ' The request is built for the client code passed in.
            objRec.body.ClientCode = ClientCode
            ' Clearing first means only the two credential headers below are sent, besides those
            ' set through typed properties.
            req.Headers.Clear()
            req.ContentType = "application/json; charset=utf-8"
            req.Method = "POST"
            req.Accept = "text/JSON"
            req.Headers.Add("UserID:" & WebSerMethod.MUserID)
            req.Headers.Add("Password:" & WebSerMethod.MPassword)
            req.CookieContainer = WebSerMethod.CookieToken
            Dim jsonRequest As Object = Newtonsoft.Json.JsonConvert.SerializeObject(objRec)
            Dim data As Byte() = New UTF8Encoding().GetBytes(jsonRequest)
            ' ContentLength is the UTF-8 byte count, not the character count, so non-ASCII text in
            ' the body is sized correctly.
            req.ContentLength = data.Length

            Using stream As Stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using

            Dim Response As String
            Using res As HttpWebResponse = DirectCast(req.GetResponse(), HttpWebResponse)
                Dim enc As Global.System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                Using loResponseStream As StreamReader = New StreamReader(res.GetResponseStream(), enc)
                    Response = loResponseStream.ReadToEnd()
                End Using
            End Using

            Dim js As Global.System.Web.Script.Serialization.JavaScriptSerializer = Nothing
            js = New Global.System.Web.Script.Serialization.JavaScriptSerializer()
            Dim objResponse As Custom.DPHoldingRes = js.Deserialize(Of Custom.DPHoldingRes)(Response)

            ' The list is replaced only when both head.status and body.Status are 0; a null or
            ' failed response leaves the previous list in place.
            If objResponse IsNot Nothing AndAlso objResponse.head.status = 0 Then
                If objResponse.body.Status = 0 Then
                    g_NonPoaHoldingList = objResponse.body.Data
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' g_AgentLogin holds the one agent-login window. When it is Nothing, a topmost MDI child is
    ''' created and shown; otherwise only the menus are set. Either way Login ends up disabled and
    ''' Logout enabled, and on an error Login is re-enabled so the user can try again.
    ''' </summary>
    Public Sub OpenAgentLoginWin()
        Try
            If g_AgentLogin Is Nothing Then

                frmMDI.mnuAgentLogin.Enabled = False
                frmMDI.mnuAgentLogout.Enabled = True
                g_AgentLogin = New frmAspectAgentLogin
                g_AgentLogin.TopMost = True
                g_AgentLogin.MdiParent = frmMDI
                g_AgentLogin.Show()
            Else
                frmMDI.mnuAgentLogout.Enabled = True
                frmMDI.mnuAgentLogin.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            frmMDI.mnuAgentLogin.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' When ShowMsg is False the user must confirm; when it is True the requests go without asking.
    ''' The spread details and history are cleared, then the spread book is requested. Next the
    ''' order history is cleared and equity and commodity orders are requested, each after its
    ''' response flag is reset to False. Finally equity trades are cleared and equity and commodity
    ''' trades are requested.
    ''' </summary>
    Public Sub RequestForSpreadOrderAllClient(ByVal ShowMsg As Boolean)
        Dim iAns As String = "Y"
        Try
            If ShowMsg = False Then
                If MsgBox("Are you sure, you want to download the detail of your all client." & vbCrLf &
                  "This will take some time", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Trade Station") = MsgBoxResult.Yes Then
                    iAns = "Y"
                Else
                    iAns = "N"
                End If
            Else
                iAns = "Y"
            End If

            If iAns = "Y" Then
                frmMDI.WriteSys("Sending request for all clients. Please wait...", False, False)
                ' Each lock is taken on the DataSet object itself, so it serializes only with
                ' other code that locks the same object. Only Tables(0) is cleared.
                SyncLock g_DSSpreadOrderDetails
                    g_DSSpreadOrderDetails.Tables(0).Clear()
                End SyncLock

                SyncLock g_DSSpreadOrderHistory
                    g_DSSpreadOrderHistory.Tables(0).Clear()
                End SyncLock

                WebSerMethod.SendSpreadOrderBookRequestForManager(g_OrderRequestCode)
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).Clear()
                End SyncLock
                CloseWaitSignForOdinBooks(True, True)
                WebSerMethod.g_EQReportResponce = False
                WebSerMethod.GetAllClientOrderRequest(g_OrderRequestCode)
                CloseWaitSignForOdinBooks(True, True)
                WebSerMethod.g_CommReportRequest = False
                WebSerMethod.GetAllClientOrderRequestComm(g_OrderRequestCode)
                SyncLock g_DSTradesEquity
                    g_DSTradesEquity.Tables(0).Clear()
                End SyncLock
                CloseWaitSignForOdinBooks(False, True)
                WebSerMethod.GetAllClinetTradeRequest(g_OrderRequestCode)
                ' Blocks the calling thread for 250 ms after each trade request, which spaces the
                ' equity and commodity trade requests apart.
                System.Threading.Thread.Sleep(250)
                CloseWaitSignForOdinBooks(False, True)
                WebSerMethod.GetAllClinetTradeRequestComm(g_OrderRequestCode)
                System.Threading.Thread.Sleep(250)
                frmMDI.WriteSys("Order & trade detail request for all clients is successfully sent", False, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles requires frmZalteRix to be a WithEvents field. Setting it to Nothing when the form
    ''' closes also detaches this handler, so code that tests the field for Nothing can create a new
    ''' window.
    ''' </summary>
    Private Sub frmZalteRix_FormClosed(sender As Object, e As FormClosedEventArgs) Handles frmZalteRix.FormClosed
        Try
            frmZalteRix = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Module
