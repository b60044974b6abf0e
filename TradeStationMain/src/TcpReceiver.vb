' Takes binary replies from the trading server and routes each one, by the message code in its
' header, to a handler for login, log-off, order, trade, market-status or error messages.
' ProcessBytesRes is the single entry point and returns the order id that some handlers produce,
' or 0. Login replies arrive as a binary structure or as XML, and each login path applies its
' session globals (ClearDt, LoginDt, iClientType, the stopwatch) only while stLogin.RequestNo is
' 1, then sets it to 2. A log-off reply with the right status ends the application.
' IsNewConfirmation keeps the shared g_arrConQueue under a lock so that a repeated confirmation
' text can be spotted.
Imports System.Data.OleDb
Imports System.Net.Sockets
Imports System.Text
Imports System.Runtime.InteropServices.Marshal
Imports C1.Win.C1FlexGrid
Imports System.Threading.Thread
Imports System.Math
Imports System.Array
Imports System.Management
Imports System.Web
Imports System.Xml
Imports Newtonsoft.Json
Imports AppUserRights


Partial Public Class TcpReceiver
    Private StopDeQueue As Boolean = False
    Private Shared _SyncObj As New ArrayList
    Private objScripsInHash As New ScripMasterForHashTbl()
    Private LocalOrderID As Integer
    Private m_bOrderResBytesCurr() As Byte
    Private m_bOrderResBytesMCX() As Byte
    Private m_bTradeResBytesCurr() As Byte
    Private m_bTradeResBytesComm() As Byte

    ''' <summary>
    ''' Returns 0 for every message code whose handler gives no order id (login, log-off, trade
    ''' confirmation, commodity, OFS and scrip master), and for any code not listed in the Select,
    ''' which simply falls through.
    ''' </summary>
    Public Function ProcessBytesRes(ByVal BytesRes() As Byte, ByVal p_ByteSource As ByteResSource) As Int32
        Dim g_stMsgHeaderRes As Custom.MSG_HEADER
        Dim g_GenOrderId As Integer = 0
        Try
            ' The header is read from the start of the same buffer, and the whole buffer then goes
            ' to the handler, which builds its own full structure from it.
            g_stMsgHeaderRes = CType(Functions.MyFunc.BuildStru(BytesRes, g_stMsgHeaderRes.GetType), Custom.MSG_HEADER)

            Select Case g_stMsgHeaderRes.MsgCd
                Case Custom.MessageCodes.LoginResponse, Custom.MessageCodes.LoginResponse2
                    Handel_LoginResponse(BytesRes)
                Case Custom.MessageCodes.LogOffResponse
                    Handel_LogOffResponse(BytesRes)

                Case Custom.MessageCodes.OrderPlaceRMS
                    ' Handel_OFS_RMSConf gets the first chance at an RMS reply. Only when it
                    ' returns False is the generic RMS handler run, with OrderType telling it
                    ' whether this is a place, modify or cancel. The same pattern repeats for
                    ' modify and cancel below.
                    If Not Handel_OFS_RMSConf(BytesRes) Then g_GenOrderId = Handel_OrderPlaceRMS(BytesRes, OrderType.Place, p_ByteSource)
                Case Custom.MessageCodes.OrderError
                    g_GenOrderId = Handel_OrderError(BytesRes)

                Case Custom.MessageCodes.OrderPlaceExchConf
                    g_GenOrderId = Handel_OrderPlaceExchConf(BytesRes, p_ByteSource)

                ' All three commodity exchange confirmations share one handler and differ only in
                ' the OrderChangeStatus passed. Its result is not captured, so these messages
                ' return 0.
                Case Custom.MessageCodes.OrderPlaceExchConfCommodity
                    Handel_OrderPlaceExchConfCommodity(BytesRes, OrderChangeStatus.Place, p_ByteSource)
                Case Custom.MessageCodes.OrderModifyExchConfCommodity
                    Handel_OrderPlaceExchConfCommodity(BytesRes, OrderChangeStatus.Modify, p_ByteSource)
                Case Custom.MessageCodes.OrderCancelExchConfCommodity
                    Handel_OrderPlaceExchConfCommodity(BytesRes, OrderChangeStatus.Cancel, p_ByteSource)
                Case Custom.MessageCodes.OrderExchFreeze
                    g_GenOrderId = Handel_OrderExchFreeze(BytesRes, p_ByteSource)
                Case Custom.MessageCodes.OrderPlaceExchReject
                    Handel_OrderPlaceExchReject(BytesRes, p_ByteSource)

                Case Custom.MessageCodes.OrderModifyRMS
                    If Not Handel_OFS_RMSConf(BytesRes) Then g_GenOrderId = Handel_OrderPlaceRMS(BytesRes, OrderType.Modify, p_ByteSource)
                Case Custom.MessageCodes.OrderModifyExchConf
                    g_GenOrderId = Handel_OrderModifyExchConf(BytesRes, p_ByteSource)
                Case Custom.MessageCodes.OrderModifyExchReject
                    g_GenOrderId = Handel_OrderModifyExchReject(BytesRes, p_ByteSource)

                Case Custom.MessageCodes.OrderCancelRMS
                    If Not Handel_OFS_RMSConf(BytesRes) Then g_GenOrderId = Handel_OrderPlaceRMS(BytesRes, OrderType.Cancel, p_ByteSource)
                Case Custom.MessageCodes.OrderCancelExchConf
                    g_GenOrderId = Handel_OrderCancelExchConf(BytesRes, p_ByteSource)
                Case Custom.MessageCodes.OrderCancelExchReject
                    g_GenOrderId = Handel_OrderCancelExchReject(BytesRes, p_ByteSource)

                Case Custom.MessageCodes.OrderPrepForExchCancelResponse
                    g_GenOrderId = Handel_OrderCancelPreForExch(BytesRes, p_ByteSource)
                Case Custom.MessageCodes.KilledByExch
                    g_GenOrderId = Handel_KilledByExch(BytesRes, p_ByteSource)

                Case Custom.MessageCodes.TradeConf
                    Handel_TradeConfirmation(BytesRes, p_ByteSource)
                Case Custom.MessageCodes.TradeStopLossTriggred
                    g_GenOrderId = Handel_TradeStopLossTriggred_New(BytesRes)

                ' The NSE cash, NSE F&O and BSE cash status replies all go through one handler,
                ' which reads the market from the message itself.
                Case Custom.MessageCodes.NSECashStatusResponse
                    g_GenOrderId = Handel_MarketStatus(BytesRes)
                Case Custom.MessageCodes.NSEFnoStatusResponse
                    g_GenOrderId = Handel_MarketStatus(BytesRes)
                Case Custom.MessageCodes.BSECashStatusResponse
                    g_GenOrderId = Handel_MarketStatus(BytesRes)

                Case Custom.MessageCodes.LogRequest
                    g_GenOrderId = Handler_ERRLogResponce(BytesRes)
                Case Custom.MessageCodes.GeneralError
                    g_GenOrderId = Handel_GeneralError(BytesRes)
                Case Custom.MessageCodes.TradelineClientConnect
                    g_GenOrderId = Handel_TradeLineClient(BytesRes)
                Case Custom.MessageCodes.InvalidSession
                    g_GenOrderId = Handel_InvalidSession(BytesRes)

                ' All six spread-order outcomes (confirmation, cancel, modify, rejects and error)
                ' share one handler, which has to tell them apart from the message code.
                Case Custom.MessageCodes.SP_ORDER_CONFIRMATION, Custom.MessageCodes.SP_ORDER_CXL_REJ_OUT, Custom.MessageCodes.SP_ORDER_CXL_CONFIRMATION, Custom.MessageCodes.SP_ORDER_MOD_REJ_OUT, Custom.MessageCodes.SP_ORDER_MOD_CON_OUT, Custom.MessageCodes.SP_ORDER_ERROR
                    g_GenOrderId = Handel_SpreadOrderExchConf(BytesRes, p_ByteSource)

                Case Custom.MessageCodes.OFS_PlaceOrderResponse, Custom.MessageCodes.OFS_ModifyOrderResponse, Custom.MessageCodes.OFS_CancelOrderResponse,
                     Custom.MessageCodes.OrderAdd_Response_OTB, Custom.MessageCodes.OrderMod_Response_OTB, Custom.MessageCodes.OrderCancel_Response_OTB
                    ' The handler's result is discarded here, so OFS and OTB responses never
                    ' report an order id to the caller.
                    Call Handel_OFS_OrderExchConf(BytesRes, p_ByteSource)
                Case Custom.MessageCodes.OrderPlaceRMSLatest
                    g_GenOrderId = Handel_OrderPlaceRMSComm(BytesRes, OrderType.Place, p_ByteSource)
                Case Custom.MessageCodes.OrderModifyRMSLatest
                    g_GenOrderId = Handel_OrderPlaceRMSComm(BytesRes, OrderType.Modify, p_ByteSource)
                Case Custom.MessageCodes.OrderCancelRMSLatest
                    g_GenOrderId = Handel_OrderPlaceRMSComm(BytesRes, OrderType.Cancel, p_ByteSource)
                Case Custom.MessageCodes.ScripMasterResponse
                    ' Scrip master replies are deliberately ignored by this dispatcher.
                    Exit Select

            End Select

            Return g_GenOrderId
        Catch ex As Exception
            ' The id is only assigned after a handler returns, so an exception from decoding the
            ' header or from inside a handler leaves it at 0. The caller cannot tell a failure
            ' from a message that carries no id.
            ErrorLog(ex.StackTrace, ex.ToString)
            Return g_GenOrderId
        End Try
    End Function

    Private Sub Handel_LoginResponse(ByVal BytesRes() As Byte)
        Try
            Dim g_StClientLoginResp As New Custom.ClientLoginResponse
            ' The binary login reply is laid over the ClientLoginResponse structure. Unlike the
            ' XML paths, it takes no user role and does not call frmLogin.OnLoginDone.
            g_StClientLoginResp = CType(Functions.MyFunc.BuildStru(BytesRes, g_StClientLoginResp.GetType), Custom.ClientLoginResponse)

            'if send for login request
            If stLogin.RequestNo = 1 Then
                'save responce  param to global param
                ClearDt = g_StClientLoginResp.CleareDt
                ' These globals are taken only from the reply to the first login request.
                ' RequestNo is moved to 2 at the end of the block, so a repeated reply leaves them
                ' as they are.
                iClientType = g_StClientLoginResp.ClientType
                LoginDt = g_StClientLoginResp.ServerDt
                ' A new stopwatch is started on each accepted login reply, so elapsed time is
                ' measured from that moment.
                g_StopWatch = Diagnostics.Stopwatch.StartNew
                frmMDI.WriteSys(g_StClientLoginResp.Msg)
                ' LastAccessedTime arrives as seconds counted from 1980 and is turned into a date
                ' only for display.
                frmMDI.WriteSys("Last Access Time: " & Functions.MyFunc.SecondsFrom1980ToDt(g_StClientLoginResp.LastAccessedTime))
                frmMDI.WriteSys("Login Date/Time: " & LoginDt)
                ' This path passes VersionChanged on without checking it, whereas both XML paths
                ' call the download only when the value is non-blank.
                Download_OtherSupportingFile(g_StClientLoginResp.VersionChanged)
                stLogin.RequestNo = 2

                ' The confirmation detail log is emptied so that nothing recorded before this
                ' login remains in it.
                g_arrOrderConfDetailLog.Clear()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Like the byte overload, this one takes the role from the reply's UserRole column, but reads
    ''' the time columns as dates, not as seconds since 1980.
    ''' </summary>
    Public Sub Handel_XmlLoginResponse(ByVal DS As DataSet)
        Try
            Dim objReader As XmlReader
            Dim arrBytes() As Byte
            Dim strResp As String
            Dim g_StGeneralError As New Custom.GeneralError
            Dim objEncoding As New UTF8Encoding

            DS.ReadXml(objReader)

            ' The first table decides the kind of reply: a table named GEResult carries a server
            ' error, and any other table is taken to be a login result.
            If (Not DS Is Nothing AndAlso DS.Tables.Count > 0) AndAlso DS.Tables(0).Rows.Count > 0 Then
                If DS.Tables(0).TableName = "GEResult" Then
                    g_StGeneralError.ClientCode = DS.Tables(0).Rows(0).Item("ClientCode")
                    g_StGeneralError.ErrNo = CType(DS.Tables(0).Rows(0).Item("ErrNo"), Custom.ErrorCodes)
                    g_StGeneralError.Msg = DS.Tables(0).Rows(0).Item("Msg")

                    ' The error columns are packed back into the binary GeneralError layout so
                    ' that the same Handel_GeneralError used for binary errors handles them.
                    Handel_GeneralError(Functions.MyFunc.BuildByteArr(arrBytes, g_StGeneralError))
                Else

                    With DS.Tables(0).Rows(0)
                        ' With OpenID login the client code comes from the reply. This happens
                        ' before the RequestNo check, so it is applied to every non-error reply,
                        ' not only the first.
                        If AppRights.MyLoginVia = AppRights.LoginVia.OpenID Then
                            g_ClientCode = .Item("ClientCode")
                            stLogin.ClientCode = g_ClientCode.ToUpper
                        End If

                        If stLogin.RequestNo = 1 Then
                            'save responce  param to global param
                            ClearDt = .Item("CleareDt")
                            iClientType = .Item("ClientType")
                            ' A role of UserRole.None stops the process at once through End,
                            ' before RoleDescription or any other login global is set.
                            GlobalParam.UserRole = .Item("UserRole")
                            ' A reply without a role (None) ends the application just below.
                            If GlobalParam.UserRole = Module1.UserRole.None Then
                                MsgBox("Your ID is not bind with any user role available in the system", MsgBoxStyle.Information, "Trade Station")
                                End
                            End If
                            RoleDescription = .Item("UserDescription")
                            LoginDt = .Item("ServerDt")
                            g_StopWatch = Diagnostics.Stopwatch.StartNew
                            frmMDI.WriteSys(.Item("Msg"))
                            frmMDI.WriteSys("Last Access Time: " & CDate(.Item("LastAccessedTime")))
                            frmMDI.WriteSys("Login Date/Time: " & LoginDt)

                            If Not .Item("VersionChanged").ToString.Trim = "" Then
                                Module1.Download_OtherSupportingFile(.Item("VersionChanged"))
                            End If

                            ' The login form receives the whole DataSet while RequestNo is still
                            ' 1. RequestNo is advanced only after that call returns.
                            frmLogin.OnLoginDone(DS)

                            stLogin.RequestNo = 2

                            g_arrOrderConfDetailLog.Clear()
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Decrypts the reply, decodes it as UTF-8 text and loads it into a DataSet. It then follows
    ''' the same GEResult-or-login branching as the DataSet overload, except that the time columns
    ''' hold seconds counted from 1980.
    ''' </summary>
    Public Sub Handel_XmlLoginResponse(ByVal BytesRes() As Byte)

        Try
            Dim arrBytes() As Byte
            Dim strResp As String
            Dim objEncoding As New UTF8Encoding
            Dim DS As New DataSet
            Dim objReader As XmlReader
            Dim g_StGeneralError As New Custom.GeneralError

            arrBytes = MySecurity.Decrypt(BytesRes)
            strResp = objEncoding.GetString(arrBytes)

            ' A reply that decrypts to blank or whitespace-only text is dropped without logging
            ' anything.
            If strResp.Trim = "" Then
                Exit Sub
            End If

            ' DTD processing is prohibited and no resolver is set, so the XML cannot pull in DTDs
            ' or external entities while it is read.
            objReader = New XmlTextReader(New System.IO.StringReader(strResp)) With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
            DS.ReadXml(objReader)

            If (Not DS Is Nothing AndAlso DS.Tables.Count > 0) AndAlso DS.Tables(0).Rows.Count > 0 Then
                If DS.Tables(0).TableName = "GEResult" Then
                    g_StGeneralError.ClientCode = DS.Tables(0).Rows(0).Item("ClientCode")
                    g_StGeneralError.ErrNo = CType(DS.Tables(0).Rows(0).Item("ErrNo"), Custom.ErrorCodes)
                    g_StGeneralError.Msg = DS.Tables(0).Rows(0).Item("Msg")

                    Handel_GeneralError(Functions.MyFunc.BuildByteArr(arrBytes, g_StGeneralError))
                Else

                    With DS.Tables(0).Rows(0)
                        If AppRights.MyLoginVia = AppRights.LoginVia.OpenID Then
                            g_ClientCode = .Item("ClientCode")
                            stLogin.ClientCode = g_ClientCode.ToUpper
                        End If

                        If stLogin.RequestNo = 1 Then
                            'save responce  param to global param
                            ClearDt = Functions.MyFunc.SecondsFrom1980ToDt(.Item("CleareDt"))
                            iClientType = .Item("ClientType")
                            GlobalParam.UserRole = .Item("UserRole")
                            If GlobalParam.UserRole = Module1.UserRole.None Then
                                MsgBox("Your ID is not bind with any user role available in the system", MsgBoxStyle.Information, "Trade Station")
                                End
                            End If
                            RoleDescription = .Item("UserDescription")
                            LoginDt = Functions.MyFunc.SecondsFrom1980ToDt(.Item("ServerDt"))
                            g_StopWatch = Diagnostics.Stopwatch.StartNew
                            frmMDI.WriteSys(.Item("Msg"))
                            frmMDI.WriteSys("Last Access Time: " & (Functions.MyFunc.SecondsFrom1980ToDt(.Item("LastAccessedTime"))))
                            frmMDI.WriteSys("Login Date/Time: " & LoginDt)

                            ' Blank or whitespace-only VersionChanged values are skipped, so no
                            ' download is started for them.
                            If Not .Item("VersionChanged").ToString.Trim = "" Then
                                Module1.Download_OtherSupportingFile(.Item("VersionChanged"))
                            End If

                            ' As in the DataSet overload, the login form is told about the result
                            ' before RequestNo moves to 2 and before the confirmation log is
                            ' cleared.
                            frmLogin.OnLoginDone(DS)

                            stLogin.RequestNo = 2

                            g_arrOrderConfDetailLog.Clear()
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    Private Sub Handel_LogOffResponse(ByVal BytesRes() As Byte)
        Try
            Dim g_ClientLogOffResp As New Custom.ClientLogOffResponse
            g_ClientLogOffResp = CType(Functions.MyFunc.BuildStru(BytesRes, g_ClientLogOffResp.GetType), Custom.ClientLogOffResponse)

            ' A forced log-off is recognised only when Status is -2 and the message is longer than
            ' 10 characters. In that case the popup and message box are shown, and End then
            ' terminates the process.
            If g_ClientLogOffResp.Status = -2 AndAlso g_ClientLogOffResp.Msg.Length > 10 Then
                frmMDI.ShowPopup()
                MsgBox(g_ClientLogOffResp.Msg, MsgBoxStyle.Exclamation, "Trade Station.")
                TCPWraper.IsServerNothing = False
                End
            Else
                ' Any other log-off reply is logged as corrupt, and the session carries on.
                ErrorLog("Handel_LogOffResponse", "Getting currupt log off message..")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation repeat check that every reply handler shares: True when the trimmed text
    ''' is not in g_arrConQueue yet. A new text is then queued (trimmed, or as sQueued when given)
    ''' unless bQueue is False, and the oldest entry is dropped once the queue reaches 50, so it
    ''' holds at most 49. The check and the add are done under one lock.
    ''' </summary>
    Private Function IsNewConfirmation(ByVal sText As String, Optional ByVal bQueue As Boolean = True, Optional ByVal sQueued As String = Nothing) As Boolean
        ' The check and the add happen under one lock on the shared queue, so two handlers given
        ' the same text at the same time cannot both see it as new.
        SyncLock g_arrConQueue
            ' Returning from inside SyncLock still releases the lock. A text already in the queue
            ' is reported as a repeat and is not queued again.
            If g_arrConQueue.IndexOf(Trim(sText)) >= 0 Then Return False
            If bQueue Then
                ' The lookup always uses the trimmed sText. An entry stored as a different sQueued
                ' will therefore match a later call only if that call's trimmed sText equals
                ' sQueued.
                g_arrConQueue.Add(If(sQueued, Trim(sText)))
                If g_arrConQueue.Count >= 50 Then g_arrConQueue.RemoveAt(0)
            End If
        End SyncLock
        ' A True result with bQueue set to False leaves the queue unchanged, so the same text will
        ' still count as new on the next call.
        Return True
    End Function
End Class
