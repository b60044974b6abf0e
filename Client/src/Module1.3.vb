' Loads the scrip and scheme masters, gathers the machine details and builds the encrypted login
' request. It also works out the near, next and far monthly expiries and builds the future groups
' from them. The rest keeps the in-memory order history, the max-date table and the 52-week
' high/low lists up to date. Most methods read or write shared module-level DataSets and
' GlobalParam fields instead of passing data along. SetExpiries must run before CreateFOGroups,
' because the groups filter on the expiry values it stores.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Threading
Imports System.Net
Imports System.Runtime.InteropServices
Imports Functions

Partial Public Module Module1

#Region " Public Var "

#End Region

    ''' <summary>
    ''' Reloads both master DataSets from their XML stores. If the scrip master has no tables, it is
    ''' rebuilt from the raw master files through ReadMasters. Otherwise its rows are pushed into
    ''' the auto-complete lists one exchange and segment at a time.
    ''' </summary>
    Public Sub UpdateAddScripDS()
        Try
            ' Clearing before reassigning empties the old DataSet's rows, including for any code
            ' still holding a reference to it.
            If g_DSScripMaster.Tables.Count > 0 Then g_DSScripMaster.Clear()
            g_DSScripMaster = MyXMLHandler.ReadFromScripMaster
            If g_DSSchemeMaster.Tables.Count > 0 Then g_DSSchemeMaster.Clear()
            g_DSSchemeMaster = MyXMLHandler.ReadFromScripMasterMF

            If g_DSScripMaster.Tables.Count <= 0 Then
                Dim sPath As String = Application.StartupPath
                Call ReadMasters(sPath & "\" & MasterFile_NSECash, sPath & "\" & MasterFile_NSEFO, sPath & "\" & MasterFile_BSECash, Application.StartupPath & "\" & MasterFile_Currency, Application.StartupPath & "\" & MasterFile_MCX, Application.StartupPath & "\" & MasterFile_NCDEX, Application.StartupPath & "\" & MasterFile_MF, False)
            Else
                AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='C'"), "N", "C")
                AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='D'"), "N", "D")
                AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='B' AND ExchType='C'"), "B", "C")
                ' Exchange M is selected without an ExchType filter, so all its rows go in
                ' together with ChrW(0) as the segment.
                AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='M'"), "M", ChrW(0))
                AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='U'"), "N", "U")
                ' Scheme rows come from the second DataSet and are tagged with segment "M" for
                ' both exchanges N and B.
                AddScripInAutoComplete(g_DSSchemeMaster.Tables(0).Select("Exch='N'"), "N", "M")
                AddScripInAutoComplete(g_DSSchemeMaster.Tables(0).Select("Exch='B'"), "B", "M")
            End If

            ' The flag is set on success and in the Catch as well, so code checking it sees the
            ' load as finished either way.
            GlobalParam.ScripMasterProcess = True
        Catch ex As Exception
            GlobalParam.ScripMasterProcess = True
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts FillMACAddress on a new thread and returns at once without waiting. The login fields
    ''' it fills may still be empty right after this call.
    ''' </summary>
    Public Sub ForMACAddress()
        Try
            Dim th As New Threading.Thread(AddressOf FillMACAddress)
            th.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any path that yields no MAC address, whether the helper file is missing, the value is blank
    ''' or an exception occurs, stores "NotFound". The disk serial is read after the Try block, so
    ''' it is filled in every case.
    ''' </summary>
    Public Sub FillMACAddress()
        Try
            If (System.IO.File.Exists(Application.StartupPath + "\" + g_Functions)) Then
                GlobalParam.stLogin.MACAddress = MyFunc.MACAddress()

                If Trim(GlobalParam.stLogin.MACAddress) = "" Then
                    GlobalParam.stLogin.MACAddress = "NotFound"
                End If
            Else
                GlobalParam.stLogin.MACAddress = "NotFound"
            End If
        Catch ex As Exception
            GlobalParam.stLogin.MACAddress = "NotFound"
        End Try
        GlobalParam.stLogin.HDSerialNumber = getHardDiskDetail()
    End Sub

    ''' <summary>
    ''' Returns the SerialNumber of the DriveInfo built with 0. When that is Nothing or an exception
    ''' is logged, the function returns 0, which the String return type turns into "0".
    ''' </summary>
    Private Function getHardDiskDetail() As String
        Try
            Dim odrive As New DriveInfo(0)

            If Not odrive.SerialNumber Is Nothing Then
                Return odrive.SerialNumber
            Else
                Return 0
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Drops the reference once the change-password form is disposed, so a later request creates a
    ''' fresh instance.
    ''' </summary>
    Private Sub aObjChangePassword_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles aObjChangePassword.Disposed
        Try
            aObjChangePassword = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the login packet. For ConnectionType 0 it first records the local IP, the first
    ''' address the host name resolves to, and the public IP. It then serialises
    ''' GlobalParam.stLogin, encrypts it and wraps it in a login-request header. If anything throws,
    ''' a message box is shown and the function returns Nothing.
    ''' </summary>
    Public Function GetLoingBytes(ByVal ConnectionType As Integer) As Byte()
        Try
            If ConnectionType = 0 Then
                Dim sHostName As String = Dns.GetHostName
                Dim ipHostEntry As IPHostEntry = Dns.GetHostByName(sHostName)
                If ipHostEntry.AddressList.GetUpperBound(0) >= 0 Then GlobalParam.stLogin.LocalIP = ipHostEntry.AddressList.GetValue(0).ToString
                ' getIPstring1 is expected to set m_sPublicIP. The loop below keeps pumping window
                ' messages until that field is no longer empty.
                getIPstring1()
                While m_sPublicIP = ""
                    Application.DoEvents()
                End While
                GlobalParam.stLogin.PublicIP = m_sPublicIP
            End If

            ' RequestNo is one more than the connection type, so type 0 sends request 1.
            GlobalParam.stLogin.RequestNo = ConnectionType + 1

            Application.DoEvents()
            Thread.Sleep(50)

            Dim data As Byte()
            Dim dataEn As Byte()
            ' The login struct is serialised first. Its encrypted bytes become the Data of the
            ' wrapper, and the whole wrapper is serialised again for sending.
            data = MyFunc.BuildByteArr(data, GlobalParam.stLogin)
            MySecurity.Encrypt(data, dataEn)
            Dim stLoginReq As Custom.ClientLoginRequestWraper
            stLoginReq.MsgHeader.MsgCd = Custom.MessageCodes.LoginRequest
            ' MsgLen is the marshalled size of the whole wrapper struct, header included.
            stLoginReq.MsgHeader.MsgLen = Marshal.SizeOf(stLoginReq)
            stLoginReq.MsgHeader.MsgLen = Marshal.SizeOf(stLoginReq)
            stLoginReq.Data = dataEn
            Return MyFunc.BuildByteArr(data, stLoginReq)

        Catch ex As Exception
            MsgBox("Unable to build the login detail", MsgBoxStyle.OkOnly, "Trader Terminal")
        End Try
    End Function

#Region "F & O Groups"
    ''' <summary>
    ''' Re-enables the About Us menu item and clears the reference, so the menu can open the form
    ''' again.
    ''' </summary>
    Private Sub objAboutUs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles objAboutUs.FormClosing
        frmMDI.mnuWinAboutUS.Enabled = True
        objAboutUs = Nothing
    End Sub

    Private Sub objSnapQuote_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles objSnapQuoteEquity.FormClosing, objSnapQuoteDerivativ.FormClosing
        ' Drops the closed window's reference, so the menu opens a new snap quote next time.
        If sender Is objSnapQuoteEquity Then objSnapQuoteEquity = Nothing
        If sender Is objSnapQuoteDerivativ Then objSnapQuoteDerivativ = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the three shared future groups, NEARFUTURE, NEXTFUTURE and FARFUTURE, for client
    ''' "ALL". Old rows are removed first, then one row is added for each scrip whose Expiry equals
    ''' the matching stored expiry and whose CPtype is 'XX'. The result is written back to the group
    ''' XML.
    ''' </summary>
    Public Sub CreateFOGroups()
        Try
            ' Stops when group details has no table or the old rows could not be removed, so the
            ' groups are not duplicated.
            If Not ClearPreviousDetail() Then Exit Sub

            Dim dataRow() As DataRow
            Dim strsql As String

            ' g_lNearExpiry, g_lNextExpiry and g_lFarExpiry are set by SetExpiries. If they have
            ' not been filled, no scrips match.
            strsql = "Expiry=" & g_lNearExpiry & " AND CPtype='XX'"
            dataRow = GetDataRow(g_DSScripMaster, strsql)

            Dim i As Integer
            Dim nDataRow As DataRow
            For i = 0 To dataRow.GetUpperBound(0)
                nDataRow = g_DSGroupDetails.Tables(0).NewRow
                nDataRow("ClientCode") = "ALL"
                nDataRow("GroupName") = "NEARFUTURE"
                nDataRow("ScripCode") = dataRow(i)("ScripCode")
                nDataRow("AddDate") = GetDate()
                g_DSGroupDetails.Tables(0).Rows.Add(nDataRow)
            Next
            g_DSGroupDetails.Tables(0).AcceptChanges()

            ReDim dataRow(-1)
            strsql = "Expiry=" & g_lNextExpiry & " AND CPtype='XX'"
            dataRow = GetDataRow(g_DSScripMaster, strsql)

            Dim j As Integer
            Dim nDataRow1 As DataRow
            For j = 0 To dataRow.GetUpperBound(0)
                nDataRow1 = g_DSGroupDetails.Tables(0).NewRow
                nDataRow1("ClientCode") = "ALL"
                nDataRow1("GroupName") = "NEXTFUTURE"
                nDataRow1("ScripCode") = dataRow(j)("ScripCode")
                nDataRow1("AddDate") = GetDate()
                g_DSGroupDetails.Tables(0).Rows.Add(nDataRow1)
            Next
            g_DSGroupDetails.Tables(0).AcceptChanges()

            ReDim dataRow(-1)
            strsql = "Expiry=" & g_lFarExpiry & " AND CPtype='XX'"
            dataRow = GetDataRow(g_DSScripMaster, strsql)

            Dim k As Integer
            Dim nDataRow2 As DataRow
            For k = 0 To dataRow.GetUpperBound(0)
                nDataRow2 = g_DSGroupDetails.Tables(0).NewRow
                nDataRow2("ClientCode") = "ALL"
                nDataRow2("GroupName") = "FARFUTURE"
                nDataRow2("ScripCode") = dataRow(k)("ScripCode")
                nDataRow2("AddDate") = GetDate()
                g_DSGroupDetails.Tables(0).Rows.Add(nDataRow2)
            Next
            g_DSGroupDetails.Tables(0).AcceptChanges()

            MyXMLHandler.WriteInGroupDetails(g_DSGroupDetails, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every row belonging to the three future groups from the first group-details table.
    ''' It returns False only when there is no table or the removal throws.
    ''' </summary>
    Private Function ClearPreviousDetail() As Boolean
        Try
            If g_DSGroupDetails.Tables.Count < 1 Then Return False
            Dim dataRow() As DataRow
            dataRow = GetDataRow(g_DSGroupDetails, "GroupName IN ('NEARFUTURE','NEXTFUTURE','FARFUTURE')")

            Dim i As Integer
            For i = 0 To dataRow.GetUpperBound(0)
                g_DSGroupDetails.Tables(0).Rows.Remove(dataRow(i))
            Next
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the last Thursday of TheDate's month, or of a later month when that Thursday falls
    ''' before TheDate. The month's last day is found, then DayDiff steps back to Thursday.
    ''' </summary>
    Public Function GetExpiry(ByVal TheDate As Date) As Date
        Try
            Dim LastDate As Date, dtTemp As Date, dtTemp1 As Date
            Dim DayDiff As Integer, TotalDays As Short
            LastDate = TheDate
            dtTemp = TheDate
            DayDiff = 0
            TotalDays = 0

            Do
                TotalDays = CShort(Date.DaysInMonth(dtTemp.Year, dtTemp.Month))      '09/05/05
                dtTemp1 = DateSerial(dtTemp.Year, dtTemp.Month, TotalDays)
                ' For a last day on Thursday, Friday or Saturday (4, 5, 6), DayDiff is 0, -1 or
                ' -2.
                If dtTemp1.DayOfWeek >= DayOfWeek.Thursday Then     '26/02/2008
                    DayDiff = 4 - dtTemp1.DayOfWeek
                ElseIf dtTemp1.DayOfWeek < DayOfWeek.Thursday Then  '26/02/2008
                    ' For a last day on Sunday through Wednesday (0 to 3), DayDiff is -3 to -6.
                    ' Tuesday (2), for example, gives -(3+2) = -5, which lands on the Thursday
                    ' before it.
                    DayDiff = (3 + dtTemp1.DayOfWeek) * -1
                End If
                dtTemp1 = DateAdd(DateInterval.Day, DayDiff, dtTemp1)
                If dtTemp1 >= LastDate Then
                    Exit Do
                End If
                ' Only the year and month of dtTemp are used, so the day clamping done by DateAdd
                ' on short months has no effect here.
                dtTemp = DateAdd(DateInterval.Month, 1, dtTemp)
            Loop
            Return dtTemp1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Gets the near, next and far expiries as seconds values. It then matches each NIFTY future
    ''' row in the scrip master (StrikeRate 0, Series XX, NSE derivatives) to one of three windows
    ''' and stores its Expiry in the matching global. If several rows fall in one window, the last
    ''' one read is kept.
    ''' </summary>
    Public Function SetExpiries() As Boolean
        Try
            Dim ldtNear, ldtNext, ldtFar As Long
            Dim nLoopCount As Short

            ldtNear = GetNearExpiry()
            ldtNext = GetNextExpiry()
            ldtFar = GetFarExpiry()

            Dim FOMaster() As DataRow
            Dim strsql As String = "NAME LIKE 'NIFTY%' AND StrikeRate='0' AND Series='XX' AND Exch='N' AND ExchType='D'"
            FOMaster = GetDataRow(g_DSScripMaster, strsql)
            ' An empty match means the scrip master has not been loaded, so the user is asked to
            ' download it and the globals stay as they were.
            If FOMaster.GetUpperBound(0) < 0 Then MsgBox("Please download the scrip master", MsgBoxStyle.Exclamation, "Trader Terminal") : Return False

            For nLoopCount = 0 To FOMaster.GetUpperBound(0)
                ' The windows run one after another. The near window ends at ldtNear + 86500, the
                ' next window starts just above that and ends at ldtNext + 86500, and the far
                ' window follows the same pattern.
                If (FOMaster(nLoopCount)("Expiry") >= ldtNear - 865000) And (FOMaster(nLoopCount)("Expiry") <= ldtNear + 86500) Then
                    g_lNearExpiry = FOMaster(nLoopCount)("Expiry")
                ElseIf (FOMaster(nLoopCount)("Expiry") > ldtNear + 86500) And (FOMaster(nLoopCount)("Expiry") <= ldtNext + 86500) Then
                    g_lNextExpiry = FOMaster(nLoopCount)("Expiry")
                ElseIf (FOMaster(nLoopCount)("Expiry") > ldtNext + 86500) And (FOMaster(nLoopCount)("Expiry") <= ldtFar + 86500) Then
                    g_lFarExpiry = FOMaster(nLoopCount)("Expiry")
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Converts this month's expiry, from GetExpiry on today's date, to seconds through
    ''' MyFunc.SecondsFrom01011980. It adds a fixed 52200-second offset and returns the number as a
    ''' string.
    ''' </summary>
    Public Function GetNearExpiry() As String
        Try
            Dim LastDate As Date = GetDate().Date, MonthExpiry As Date
            Dim CurrentExpiry As Long

            MonthExpiry = GetExpiry(LastDate)
            CurrentExpiry = MyFunc.SecondsFrom01011980(MonthExpiry)

            Return CurrentExpiry + 52200
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Finds the current expiry, then asks GetExpiry for the first day of the following month.
    ''' DateSerial rolls a month value of 13 into January of the next year.
    ''' </summary>
    Public Function GetNextExpiry() As String
        Dim LastDate As Date = GetDate.Date, MonthExpiry As Date
        MonthExpiry = GetExpiry(LastDate)
        Dim NextExpiry As Long = 0
        Try
            ' Starting from day 1 of the month after the current expiry always gives that month's
            ' last Thursday.
            MonthExpiry = GetExpiry(DateSerial(MonthExpiry.Year, MonthExpiry.Month + 1, 1))
            NextExpiry = MyFunc.SecondsFrom01011980(MonthExpiry)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return NextExpiry + 52200
    End Function

    ''' <summary>
    ''' Works like GetNextExpiry but starts two months after the current expiry's month. If the
    ''' conversion throws, the result is just the 52200 offset added to zero.
    ''' </summary>
    Public Function GetFarExpiry() As String
        Dim LastDate As Date = GetDate.Date, MonthExpiry As Date
        MonthExpiry = GetExpiry(LastDate)
        Dim FarExpiry As Long = 0
        Try
            MonthExpiry = GetExpiry(DateSerial(MonthExpiry.Year, MonthExpiry.Month + 2, 1))
            FarExpiry = MyFunc.SecondsFrom01011980(MonthExpiry)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return FarExpiry + 52200
    End Function

#Region "Close Button"

    ' =================================================================================================
    ' GetDataRow(DS As DataSet,strsql As String)
    ' =================================================================================================
    ' This function will check whether datatable exists and then returns the datarow array
    ' =================================================================================================
    Public Function GetDataRow(ByVal DS As DataSet, ByVal sSQL As String) As DataRow()
        ' Starts as an empty array, so callers can test GetUpperBound(0) < 0 when there is no
        ' table or the filter fails.
        Dim DR(-1) As DataRow
        Try
            If DS.Tables.Count > 0 Then DR = DS.Tables(0).Select(sSQL)
            Return DR
        Catch ex As Exception
            ErrorLog("GetDataRow", ex.ToString & vbCrLf & sSQL)
            ' After a failed filter, the trades or order-history global is reloaded from XML,
            ' chosen by the first table's name. The returned array stays empty.
            If DS.Tables(0).TableName = "Trade" Then g_DSTradesEquity = MyXMLHandler.ReadFromTradesEquity()
            If DS.Tables(0).TableName = "Order" Then g_DSOrderHistory = MyXMLHandler.ReadFromOrderHistory()
            Return DR
        End Try
    End Function

#End Region
    ' =================================================================================================


    ' =================================================================================================
    ' SaveModifyOrCancelOrder(LocalOrderID As Integer, ReqType As String, Qty As Long, DisQty As Long, Rate As Double, atMarket As String, withSL As String, triggerPrice As Double, Status As String, OldOrderNumber As Long, OldBrokerOrderID As Long, sOrderFor As String, UniqueOrderID As String, p_iOrderValidity As enum.Class, p_dtOrderValidUpTo As Date) As Boolean
    ' =================================================================================================
    Public Function SaveModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal Qty As Long, ByVal DisQty As Long, ByVal Rate As Double, ByVal atMarket As String, ByVal withSL As String, ByVal triggerPrice As Double, ByVal Status As String, ByVal OldOrderNumber As Long, ByVal OldBrokerOrderID As Long, ByVal sOrderFor As String, ByVal UniqueOrderID As String, ByVal p_iOrderValidity As Custom.OrderValidity, ByVal p_dtOrderValidUpTo As DateTime) As Boolean
        ' Finds the order row by exchange order id, client code and broker order id, and rewrites
        ' it with the modify or cancel values. Each overwritten field is copied to its Old* column
        ' first, so the earlier state is kept. If no row matches, Exit Try skips to the end and
        ' the function returns False.
        Dim addPendingQty As Double = 0
        Dim dataRow() As DataRow
        Dim sSQL As String = ""
        Dim newBrokerOrderId As Long
        Try
            sSQL = "ExchOrderId='" & OldOrderNumber & "' AND ClientCode='" & g_ClientCode & "'"
            sSQL += " AND BrokerOrderID='" & OldBrokerOrderID & "'"
            dataRow = GetDataRow(g_DSOrderHistory, sSQL)

            If dataRow.GetUpperBound(0) < 0 Then Exit Try

            dataRow(0).BeginEdit()
            ' The pending quantity moves by the change in total quantity. For example, Qty 100
            ' with PendingQty 60 modified to 150 gives addPendingQty 50 and PendingQty 110.
            addPendingQty = Qty - dataRow(0)("Qty")
            newBrokerOrderId = dataRow(0)("BrokerOrderId")

            dataRow(0)("LocalOrderId") = LocalOrderID
            dataRow(0)("UniqueOrderID") = UniqueOrderID
            dataRow(0)("LocalOrderTime") = GetDate()
            dataRow(0)("RequestType") = ReqType
            ' Each Old* copy must come before its field is overwritten, otherwise the Old* column
            ' would receive the new value.
            dataRow(0)("OldOrderQty") = dataRow(0)("Qty")
            dataRow(0)("Qty") = Qty
            dataRow(0)("OldDisclosedQty") = dataRow(0)("DisclosedQty")
            dataRow(0)("DisclosedQty") = DisQty
            dataRow(0)("OldRate") = dataRow(0)("Rate")
            dataRow(0)("Rate") = Rate
            dataRow(0)("OldPendingQty") = dataRow(0)("PendingQty")
            dataRow(0)("PendingQty") += addPendingQty
            dataRow(0)("AtMarket") = atMarket
            dataRow(0)("OldWithSL") = dataRow(0)("WithSL")
            dataRow(0)("WithSL") = withSL
            dataRow(0)("OldSLTriggerRate") = dataRow(0)("SLTriggerRate")
            dataRow(0)("SLTriggerRate") = triggerPrice
            dataRow(0)("OldOrderStatus") = dataRow(0)("Status")
            dataRow(0)("OldBrokerOrderId") = newBrokerOrderId
            dataRow(0)("Status") = Status
            dataRow(0)("OldOrderFor") = dataRow(0)("OrderFor")
            dataRow(0)("OrderFor") = sOrderFor
            dataRow(0)("OrderValidity") = CInt(p_iOrderValidity)
            dataRow(0)("OrderValidityUpTo") = p_dtOrderValidUpTo
            dataRow(0).EndEdit()
            ' Accepting the changes commits the edit in memory. The row then feeds the order grids
            ' below.
            dataRow(0).AcceptChanges()
            g_DSOrderHistory.Tables(0).AcceptChanges()

            ' The reports form is updated only while it is open. The MDI order window is always
            ' told about the change.
            If Not fReports Is Nothing Then fReports.AddRecordInOrderGrid(dataRow(0), True, 0, newBrokerOrderId, 0)
            frmMDI.UpdateConfirmationInOrderWidow(dataRow(0), True, 0, newBrokerOrderId, 0)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ' =================================================================================================
    ' CreateOrderDetail(sOrderType As String, dr As DataRow, sStatus As String, dtReceive As Date, eConfType As ConfirmationType)
    ' =================================================================================================
    Public Sub CreateOrderDetail(ByVal OrderType As String, ByVal DR As DataRow, ByVal sStatus As String, ByVal ReceiveDT As Date, ByVal oConfirmationType As ConfirmationType)
        ' Passes the order row's fields, plus the status, receive time and confirmation type it
        ' was given, to OrderLog. A literal 0 fills the argument that follows TradedQty.
        Try
            OrderLog(OrderType, DR("ClientCode"), ReceiveDT, DR("Exch"), DR("ExchType"), DR("ScripCode"), DR("BuySell"), _
                     DR("Qty"), DR("AtMarket"), DR("Rate"), DR("WithSL"), DR("SLTriggerRate"), DR("TradedQty"), 0, sStatus, DR("PendingQty"), _
                     DR("BrokerOrderId"), DR("ExchOrderId"), DR("ExchOrderTime"), DR("UniqueOrderID"), oConfirmationType)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ' =================================================================================================


    ' =================================================================================================
    ' GetMaxDate(ValueHeader As String) As Date
    ' =================================================================================================
    ' This rutin will get the date value from maxdateValue.xml file according to the header
    ' =================================================================================================
    Public Function GetMaxDate(ByVal ValueHeader As String) As Date
        ' Returns the stored date for the given header. When there is no row it returns yesterday,
        ' GetDate minus one day. If the lookup throws, today is recorded through SetMaxDate and
        ' yesterday is still returned.
        Dim sSQL As String = ""
        Try
            sSQL = "Header='" & ValueHeader & "'"
            Dim DRow() As DataRow = GetDataRow(g_DSMaxDate, sSQL)

            If DRow.GetUpperBound(0) >= 0 Then Return Convert.ToDateTime(DRow(0)("DateValue")) Else Return GetDate.AddDays(-1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SetMaxDate(ValueHeader, GetDate)
            Return GetDate.AddDays(-1)
        End Try
    End Function
    ' =================================================================================================


    ' =================================================================================================
    ' SetMaxDate(valueHeader As String, dValue As Date)
    ' =================================================================================================
    ' This rutin will set the value Header in maxdateValue.xml file
    ' =================================================================================================
    Public Sub SetMaxDate(ByVal valueHeader As String, ByVal dValue As Date)
        ' Keeps the latest date per header in the max-date table, loading it from XML first if it
        ' is empty. An existing row is only moved forward, never back. A missing header gets a new
        ' row. The file is rewritten only when something changes.
        Dim sSQL As String = "", DRow() As DataRow
        Try
            sSQL = "Header='" & valueHeader & "'"

            If g_DSMaxDate.Tables.Count = 0 Then g_DSMaxDate = MyXMLHandler.ReadFromMaxDate()

            DRow = GetDataRow(g_DSMaxDate, sSQL)
            Dim sFormat As String() = New String() {"MM/dd/yyyy hh:mm:ss tt", "MM/dd/yy", "ddMMMyyyy", "dMMMyyyy", "dd/MM/yyyy h:mm:ss tt"}
            If DRow.GetUpperBound(0) >= 0 Then
                ' An equal or earlier dValue leaves the row and the file unchanged.
                If DRow(0)("DateValue") < dValue Then
                    DRow(0)("DateValue") = dValue
                    g_DSMaxDate.AcceptChanges()
                    MyXMLHandler.WriteInMaxDate(g_DSMaxDate)
                End If
            Else

                Dim ndatarow As DataRow = g_DSMaxDate.Tables(0).NewRow
                ndatarow("Header") = valueHeader
                ndatarow("DateValue") = dValue
                g_DSMaxDate.Tables(0).Rows.Add(ndatarow)
                g_DSMaxDate.Tables(0).AcceptChanges()
                MyXMLHandler.WriteInMaxDate(g_DSMaxDate)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & valueHeader & " - " & dValue)
            ' On failure, any row that was found is set to the current date and the table is still
            ' saved.
            If DRow IsNot Nothing AndAlso DRow.Length > 0 Then DRow(0)("DateValue") = GetDate()
            g_DSMaxDate.AcceptChanges()
            MyXMLHandler.WriteInMaxDate(g_DSMaxDate)
            Return
        End Try
    End Sub
    ' =================================================================================================

    Public Sub Update52WeekHigh(ByVal stRes As Custom.Week52_Bcast)
        ' Keeps two parallel lists, token and 52-week high, where the same index links a token to
        ' its rate. A token already seen has its rate replaced, and a new token is added to both
        ' lists together.
        Dim sIndex As Short = -1

        Try
            sIndex = g_52WeekHighToken.IndexOf(CInt(stRes.Token))
            If sIndex >= 0 Then
                ' The broadcast rate is divided by 100 and rounded to two decimals, so 123456
                ' becomes 1234.56.
                g_52WeekHigh(sIndex) = CDbl(Format(stRes.Rate / 100, "#0.00"))
            Else
                g_52WeekHighToken.Add(CInt(stRes.Token))
                g_52WeekHigh.Add(CDbl(Format(stRes.Rate / 100, "#0.00")))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like Update52WeekHigh but on the low lists. Any exception is ignored, which leaves the
    ''' lists as they were.
    ''' </summary>
    Public Sub Update52WeekLow(ByVal stRes As Custom.Week52_Bcast)
        Dim sIndex As Short = -1
        Try
            sIndex = g_52WeekLowToken.IndexOf(CInt(stRes.Token))
            If sIndex >= 0 Then
                g_52WeekLow(sIndex) = CDbl(Format(stRes.Rate / 100, "#0.00"))
            Else
                g_52WeekLowToken.Add(CInt(stRes.Token))
                g_52WeekLow.Add(CDbl(Format(stRes.Rate / 100, "#0.00")))
            End If
        Catch ex As Exception

        End Try
    End Sub

End Module
