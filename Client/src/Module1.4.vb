' Builds filter condition strings that select scrips by exchange, code, name, expiry, strike and
' option type, for mutual fund, derivative and commodity lookups. It also records new-high and
' new-low events into the shared lists g_ActionScrip and g_actionDetail, and checks client codes
' against the client type and CTCLClientList. It rebuilds saved market-watch column layouts
' against the current column list from GetColumnsName. It opens or refreshes the single shared
' market depth form. It also tests whether an order's values match its stored history row. Most
' routines catch exceptions, pass them to ErrorLog and fall back to an empty, Nothing or False
' result.
Option Strict Off
Option Explicit On
Imports System.data
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.Form
Imports System.Web
Imports System.Net.Mail
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Functions

Partial Module Module1


    ''' <summary>
    ''' Returns "" when Caller is not 0, 1 or 2, or when the argument that Caller needs is missing.
    ''' For example, Caller 1 with Exch "N" and Symbol "ABC" gives "Exch='N' AND [Symbol]
    ''' like'ABC%'", a prefix match, while Caller 2 matches Symbol without a wildcard and also needs
    ''' Series.
    ''' </summary>
    Public Function CreateMutualFundCondition(ByVal Caller As Short, ByVal Exch As String, Optional ByVal ScripCode As Long = 0, Optional ByVal Symbol As String = "", Optional ByVal Series As String = "") As String
        Dim strCondition As String
        Dim blnScripSelectionOK As Boolean
        Try

            strCondition = ""
            blnScripSelectionOK = False
            strCondition = "Exch='" & Exch & "'"

            If Caller = 0 Then
                If ScripCode <> 0 Then
                    strCondition = strCondition & " AND [ScripCode] = '" & Trim(ScripCode) & "'"
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 1 Then
                If Trim(Symbol) <> "" Then
                    strCondition = strCondition & " AND [Symbol] like'" & Trim(Symbol) & "%'"
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 2 Then
                If (Trim(Symbol) <> "") And (Trim(Series) <> "") Then
                    strCondition = strCondition & " AND [Symbol] like '" & Symbol & "' AND Series='" & Trim(Series) & "'"
                    blnScripSelectionOK = True
                End If
            End If

            ' The flag is set only by a branch whose required input was present, so an
            ' exchange-only condition is never returned.
            If blnScripSelectionOK = True Then
                Return strCondition
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Every condition starts with "Exch='N' AND ExchType='D'", except Caller 5, which replaces it.
    ''' Each expiry date is turned into a seconds count by MyFunc.SecondsFrom01011980 and compared
    ''' with the Expiry column. A date string that CDate cannot parse raises an exception, which is
    ''' logged, and "" is returned.
    ''' </summary>
    Public Function CreateDeriCondition(ByVal Caller As Short, Optional ByVal Instrument As String = "", Optional ByVal ScripName As String = "", Optional ByVal sDateString As String = "", Optional ByVal StrikeRate As Double = 0, Optional ByVal sOptionaType As String = "") As String
        Dim strCondition As String
        Dim blnScripSelectionOK As Boolean
        Dim lExpiryDate As Long = 0
        Dim ExpDate As String = ""
        Try

            strCondition = ""
            blnScripSelectionOK = False
            'Build 'Exchange Eligibility' part of the condition here
            strCondition = strCondition & "Exch='N' AND ExchType='D'"
            If Caller = 0 Then
                If Trim(Instrument) <> "" Then
                    ' SenderType 1 adds both the futures/options filter and the underlying-name
                    ' family taken from the Instrument suffix.
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 1)
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 1 Then
                If Trim(ScripName) <> "" Then
                    ' Caller 1 ignores sDateString and takes the expiry from g_lNearExpiry,
                    ' turning it into a date string so that it can be re-parsed with the 2:30 PM
                    ' time like the other branches.
                    ExpDate = Format(MyFunc.SecondsFrom1980ToDt(CUInt(g_lNearExpiry)), "ddMMMyyy")
                    ' If Instrument is blank, IndexCondition returns "" and no futures/options
                    ' filter is added.
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 0)
                    strCondition = strCondition & " AND [NAME] LIKE '" & Trim(ScripName) & "%'"
                    strCondition = strCondition & " AND Expiry=" & MyFunc.SecondsFrom01011980(CDate(Format(CDate(ExpDate & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")))
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 2 Then
                If (Trim(Instrument) <> "") And (Trim(ScripName) <> "") Then
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 0)
                    strCondition = strCondition & " AND [NAME] LIKE '" & Trim(ScripName) & "%'"
                    strCondition = strCondition & " AND Expiry=" & MyFunc.SecondsFrom01011980(CDate(Format(CDate(sDateString & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")))
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 3 Then
                If StrikeRate > 0 And (Trim(sDateString) <> "") And (Trim(ScripName) <> "") Then
                    ' SenderType 0 adds only the futures or options filter, because the name is
                    ' already narrowed by ScripName.
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 0)
                    strCondition = strCondition & " AND [NAME] LIKE '" & Trim(ScripName) & "%' AND"
                    strCondition = strCondition & " Expiry=" & MyFunc.SecondsFrom01011980(CDate(Format(CDate(sDateString & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")))
                    strCondition = strCondition & " AND  StrikeRate ='" & StrikeRate & "'"
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 4 Then
                If StrikeRate > 0 And (Trim(sDateString) <> "") And (Trim(ScripName) <> "") And (Trim(sOptionaType) <> "") Then
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 0)
                    strCondition = strCondition & " AND [NAME] LIKE '" & Trim(ScripName) & "%' AND"
                    strCondition = strCondition & " Expiry=" & MyFunc.SecondsFrom01011980(CDate(Format(CDate(sDateString & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")))
                    strCondition = strCondition & " AND  StrikeRate ='" & StrikeRate & "'"
                    strCondition = strCondition & " AND cptype='" & sOptionaType & "'"
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 5 Then
                If (Trim(ScripName) <> "") Then
                    ' Caller 5 drops the exchange prefix and matches the name followed by a space.
                    ' A blank date compares Expiry with the fixed value -315532800, and a given
                    ' date is taken at 11:59:59 PM, not 2:30 PM.
                    strCondition = "NAME LIKE '" & Trim(ScripName) & " %' AND"
                    If sDateString = "" Then
                        strCondition = strCondition & " Expiry='-315532800'"
                    Else
                        strCondition = strCondition & " Expiry='" & CStr(MyFunc.SecondsFrom01011980(CDate(Format(CDate(sDateString & " 11:59:59 PM"), "dd/MMM/yyyy hh:mm:ss tt")))) & "'"
                    End If
                    blnScripSelectionOK = True
                End If
            End If

            If blnScripSelectionOK = True Then
                Return strCondition
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    ''Condition for commodity scrips
    Public Function CreateCommodityCondition(ByVal Caller As Short, ByVal Exch As String, Optional ByVal ScripCode As Long = 0, Optional ByVal ScripName As String = "", Optional ByVal Expiry As String = "0") As String
        Dim strCondition As String
        Dim blnScripSelectionOK As Boolean
        Dim strReturnCondition As String = Nothing
        Try

            strCondition = ""
            blnScripSelectionOK = False
            strCondition = "Exch='" & Exch & "'"

            If Caller = 0 Then
                If ScripCode <> 0 Then
                    strCondition = strCondition & " AND [ScripCode] = '" & Trim(ScripCode) & "'"
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 1 Then
                If Trim(ScripName) <> "" Then
                    ' The space before % makes the name match only as a whole first word, so
                    ' "GOLD" matches "GOLD M" but not "GOLDM".
                    strCondition = strCondition & " AND [Name] like'" & Trim(ScripName) & " %'"
                    blnScripSelectionOK = True
                End If
            ElseIf Caller = 2 Then
                If (Trim(ScripName) <> "") And (Expiry <> "0") Then
                    strCondition = strCondition & " AND [Name] like'" & Trim(ScripName) & " %'"
                    If Expiry = "" Then
                        strCondition = strCondition & " AND [Expiry] =-315532800"
                    Else
                        ' A given expiry is taken at 23:59:59 of that day before it is converted
                        ' to seconds.
                        strCondition = strCondition & " AND [Expiry] =" & MyFunc.SecondsFrom01011980(Convert.ToDateTime(Expiry & " 23:59:59"))
                    End If
                    blnScripSelectionOK = True
                End If
            End If

            If blnScripSelectionOK = True Then
                strReturnCondition = strCondition
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return strReturnCondition
    End Function

    ''' <summary>
    ''' Returns a fragment with a leading " AND" so callers can append it to a condition. An
    ''' Instrument starting with FUT selects futures rows (Series 'XX', strike 0), and any other
    ''' value selects options. With SenderType 1, the suffix also picks a name family. For example,
    ''' "FUTIDX" gives " AND Series='XX' AND StrikeRate='0' AND ([NAME] LIKE 'NIFTY%' OR ...)". A
    ''' suffix other than IDX, IRD or CUR excludes those index names.
    ''' </summary>
    Private Function IndexCondition(ByVal Instrument As String, ByVal SenderType As Short) As String
        Dim strCondition As String
        Dim strReturnCondition As String
        strReturnCondition = ""
        strCondition = ""
        Try

            Instrument = Instrument.Trim
            If Instrument = "" Then Return ""

            If Instrument.StartsWith("FUT") = True Then
                strCondition = strCondition & " AND Series='XX' AND StrikeRate='0'"
            Else
                strCondition = strCondition & " AND CPType<>'XX' AND StrikeRate<>'0'"
            End If

            If SenderType = 0 Then Return strCondition

            If Instrument.EndsWith("IDX") = True Then
                strCondition = strCondition & " AND ([NAME] LIKE 'NIFTY%' OR [NAME] LIKE 'BANKNIFTY%' OR [NAME] LIKE 'CNXIT%')"
            ElseIf Instrument.EndsWith("IRD") = True Then
                strCondition = strCondition & " AND ([NAME] LIKE '10ygs7%')"
            ElseIf Instrument.EndsWith("CUR") = True Then
                strCondition = strCondition & " AND ([NAME] LIKE '%INR%')"
            Else
                strCondition = strCondition & " AND ([NAME] NOT LIKE 'NIFTY%' AND [NAME] NOT LIKE 'BANKNIFTY%' AND"
                strCondition = strCondition & " [NAME] NOT LIKE 'CNXIT%')"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return strCondition
    End Function


    ''' <summary>
    ''' Detects a breakout by comparing the previous and current broadcast of a token. High is
    ''' checked first, so a tick that raises the high and lowers the low is recorded only as "New
    ''' High". When the old high or low is 0, Nothing is returned, so a first quote that only fills
    ''' that value is not reported. On an event, the result is "token,rate,action,time".
    ''' </summary>
    Public Function UpdateActionArray(ByVal eOldData As Module1.BcastData, ByVal eNewData As Module1.BcastData) As String
        Dim newrs As Double
        Try
            If eOldData.High < eNewData.High Or eOldData.Low > eNewData.Low Then
                Dim Pos As Short = 0

                Dim Updatebook As Boolean = False
                Dim StrAction As String = ""
                Dim StaticInfo As String = ""
                Pos = g_ActionScrip.IndexOf(CInt(eNewData.Token))
                If eOldData.High < eNewData.High Then
                    If eOldData.High = 0 Then Return Nothing
                    StrAction = "New High"

                    newrs = eNewData.High
                ElseIf eOldData.Low > eNewData.Low Then
                    If eOldData.Low = 0 Then Return Nothing
                    StrAction = "New Low"
                    newrs = eNewData.Low
                End If
                If StrAction = "" Then GoTo skip
                ' The detail string has the form "rate,action,hh:mm:ss" and is stored at the same
                ' index as its token, so g_ActionScrip and g_actionDetail must stay parallel.
                StaticInfo = CStr(newrs) & "," & StrAction & "," & Format(eNewData.Time, "hh:mm:ss")
                ' A token not yet listed is inserted at position 300 once the list holds 300 or
                ' more entries, and appended otherwise. A listed token has only its detail
                ' replaced.
                If Pos < 0 Then
                    If g_ActionScrip.Count >= 300 Then
                        g_ActionScrip.Insert(300, CInt(eNewData.Token))
                        g_actionDetail.Insert(300, StaticInfo)
                    Else
                        g_ActionScrip.Add(CInt(eNewData.Token))
                        g_actionDetail.Add(StaticInfo)
                    End If
                    Updatebook = True
                Else
                    g_actionDetail(Pos) = StaticInfo

                End If
                ' The analysis window is updated only while it exists; the shared lists are kept
                ' either way.
                If Not frmMDI.objMarketAnal Is Nothing Then
                    frmMDI.objMarketAnal.UpdateActionWatch(eNewData.Token, newrs, StrAction, eNewData.Time)
                End If

                Return eNewData.Token & "," & newrs & "," & StrAction & "," & eNewData.Time
            End If

skip:
            Return ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Client types up to 4 accept any code. Type 6 accepts its proprietary ID, and types 5 and 6
    ''' otherwise need the trimmed code in CTCLClientList. Types 14 to 16 check the list only when
    ''' bDisplayMessage is False, so with messages on they accept any code. All other types accept
    ''' any code, and an exception gives False.
    ''' </summary>
    Public Function CheckClient(ByVal ClientCode As String, Optional ByVal bDisplayMessage As Boolean = True) As Boolean
        Try
            If iClientType <= 4 Then Return True
            If (iClientType = 6 And ClientCode = g_PropriteryID) Then
                Return True
            Else
                If (iClientType = 6 Or iClientType = 5) Then
                    If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then
                        If bDisplayMessage Then MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Trader Terminal")
                        Return False
                    End If
                ElseIf (iClientType = 15 Or iClientType = 16 Or iClientType = 14) Then
                    If bDisplayMessage = False Then
                        If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then
                            Return False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns True for any quantity and rate, because the client type 1 branch has no statements
    ''' and a logged exception still falls through to True.
    ''' </summary>
    Public Function IsValidLimitRule(ByVal lQty As Long, ByVal dRate As Double) As Boolean
        Try
            If iClientType = 1 Then

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return True
    End Function
    ''Checks that every new column is in the user's customized window; if not, appends it at the end.
    Public Sub CheckNewColumns(ByRef MyMWGridSetting As CMWGridSetting)
        Dim arrColumnsName As ArrayList
        Dim arrColumnType As String()
        Dim arrColumnIndex As String()
        Dim arrColumnWidth As String()
        Dim NnewColumnIndex As Short = 0
        Dim i As Short = 0
        Dim GridColIndex As Short = 0
        Dim _col As String()
        Dim _ColumnName As String()
        Dim _colWidth As String()
        Dim _colType As String()
        Dim _TempColumnName As String()
        Dim _TempCol As String()
        Dim _TempColWidth As String()
        Dim mystringarray(0) As String
        arrColumnsName = New ArrayList()
        Dim newcolreverseindex As Integer = -1
        Dim ActualColumnList As String()
        Try
            ' The rebuilt arrays have exactly as many slots as the current column list, so the
            ' result always lists every current column once.
            ActualColumnList = Split(GetColumnsName, ",")
            _TempColumnName = New String(ActualColumnList.GetUpperBound(0)) {}
            _TempCol = New String(ActualColumnList.GetUpperBound(0)) {}
            _TempColWidth = New String(ActualColumnList.GetUpperBound(0)) {}
            _ColumnName = Split(MyMWGridSetting.ColumnName, ",")
            ' newcolreverseindex starts at the last slot and moves down past each slot that a new
            ' column fills.
            newcolreverseindex = ActualColumnList.GetUpperBound(0)
            _col = Split(MyMWGridSetting.Col, ",")
            _colWidth = Split(MyMWGridSetting.ColWidth, ",")
            ' The fields are cleared before rebuilding, so an exception later, for example when
            ' Col has fewer entries than ColumnName, leaves them empty or partly rebuilt.
            MyMWGridSetting.ColumnName = ""
            MyMWGridSetting.Col = ""
            MyMWGridSetting.ColWidth = ""
            For NnewColumnIndex = 0 To ActualColumnList.GetUpperBound(0)
                If Array.IndexOf(_ColumnName, ActualColumnList(NnewColumnIndex)) >= 0 Then
                    GridColIndex = Array.IndexOf(_ColumnName, ActualColumnList(NnewColumnIndex))
                    i = GridColIndex
                    ' A saved index past the slots left for kept columns, or a slot already taken,
                    ' goes into the first empty slot instead. mystringarray(0) is Nothing, so
                    ' IndexOf finds the first slot not yet filled.
                    If GridColIndex > newcolreverseindex OrElse _TempColumnName(i) IsNot Nothing Then
                        i = Array.IndexOf(_TempColumnName, mystringarray(0))
                    End If
                    _TempColumnName(i) = _ColumnName(GridColIndex)
                    _TempCol(i) = _col(GridColIndex)
                    _TempColWidth(i) = _colWidth(GridColIndex)
                Else
                    ' A kept column may already occupy the tail slot, so the search steps down to
                    ' the nearest empty slot.
                    Do While _TempColumnName(newcolreverseindex) IsNot Nothing
                        newcolreverseindex = newcolreverseindex - 1
                    Loop
                    _TempColumnName(newcolreverseindex) = ActualColumnList(NnewColumnIndex)
                    _TempCol(newcolreverseindex) = "1"
                    _TempColWidth(newcolreverseindex) = "30"
                    newcolreverseindex = newcolreverseindex - 1
                End If
            Next
            For NnewColumnIndex = 0 To _TempColumnName.GetUpperBound(0)
                MyMWGridSetting.ColumnName = MyMWGridSetting.ColumnName & _TempColumnName(NnewColumnIndex) & ","
                MyMWGridSetting.Col = MyMWGridSetting.Col & _TempCol(NnewColumnIndex) & ","
                MyMWGridSetting.ColWidth = MyMWGridSetting.ColWidth & _TempColWidth(NnewColumnIndex) & ","
            Next

            ' Removes the trailing comma left by the loop from each of the three lists.
            If (MyMWGridSetting.ColumnName.Length > 0) Then
                MyMWGridSetting.ColumnName = MyMWGridSetting.ColumnName.Substring(0, MyMWGridSetting.ColumnName.Length - 1)
                MyMWGridSetting.Col = MyMWGridSetting.Col.Substring(0, MyMWGridSetting.Col.Length - 1)
                MyMWGridSetting.ColWidth = MyMWGridSetting.ColWidth.Substring(0, MyMWGridSetting.ColWidth.Length - 1)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the three lists strictly in the order of GetColumnsName. Each current column takes
    ''' its saved visibility and width when it is in the saved list, and otherwise "1" and "30".
    ''' Saved columns that are not in the current list are dropped.
    ''' </summary>
    Public Function GetMarketWatchColumn(ByRef MyMWGridSetting As CMWGridSetting) As String()
        Dim i As Short = 0
        Dim GridColIndex As Short = 0
        Dim _col As String()
        Dim _ColumnName As String()
        Dim _colWidth As String()
        Dim _TempColumnName As String()
        Dim _TempCol As String()
        Dim _TempColWidth As String()
        Dim ActualColumnList As String()
        Try
            ActualColumnList = Split(GetColumnsName, ",")
            _TempColumnName = New String(ActualColumnList.GetUpperBound(0)) {}
            _TempCol = New String(ActualColumnList.GetUpperBound(0)) {}
            _TempColWidth = New String(ActualColumnList.GetUpperBound(0)) {}
            _ColumnName = Split(MyMWGridSetting.ColumnName, ",")
            _col = Split(MyMWGridSetting.Col, ",")
            _colWidth = Split(MyMWGridSetting.ColWidth, ",")
            MyMWGridSetting.ColumnName = ""
            MyMWGridSetting.Col = ""
            MyMWGridSetting.ColWidth = ""
            For i = 0 To ActualColumnList.GetUpperBound(0)

                If Array.IndexOf(_ColumnName, ActualColumnList(i)) >= 0 Then

                    GridColIndex = Array.IndexOf(_ColumnName, ActualColumnList(i))

                    _TempColumnName(i) = _ColumnName(GridColIndex)
                    _TempCol(i) = _col(GridColIndex)
                    _TempColWidth(i) = _colWidth(GridColIndex)

                Else

                    _TempColumnName(i) = ActualColumnList(i)
                    _TempCol(i) = "1"
                    _TempColWidth(i) = "30"

                End If
            Next
            For i = 0 To _TempColumnName.GetUpperBound(0)
                MyMWGridSetting.ColumnName = MyMWGridSetting.ColumnName & _TempColumnName(i) & ","
                MyMWGridSetting.Col = MyMWGridSetting.Col & _TempCol(i) & ","
                MyMWGridSetting.ColWidth = MyMWGridSetting.ColWidth & _TempColWidth(i) & ","
            Next
            ' The current list always has at least one entry, so each string has a trailing comma
            ' to remove.
            MyMWGridSetting.ColumnName = MyMWGridSetting.ColumnName.Substring(0, MyMWGridSetting.ColumnName.Length - 1)
            MyMWGridSetting.Col = MyMWGridSetting.Col.Substring(0, MyMWGridSetting.Col.Length - 1)
            MyMWGridSetting.ColWidth = MyMWGridSetting.ColWidth.Substring(0, MyMWGridSetting.ColWidth.Length - 1)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Function


    ''' <summary>
    ''' Clears the module reference once the form is disposed, so a test against Nothing treats the
    ''' form as closed.
    ''' </summary>
    Private Sub objOdinBuySell_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objOdinBuySell.Disposed
        Try
            objOdinBuySell = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Only one depth form exists; it is created as an MDI child on first use and reused afterward.
    ''' When its control already shows this token and the form is visible, the method returns
    ''' without refreshing. Otherwise, all token and exchange fields are reset and the data is
    ''' requested and filled in again.
    ''' </summary>
    Public Sub OpenMDepth(ByVal Token As Long, ByVal Symbol As String, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Time As String, ByVal Open As Double, ByVal High As Double, ByVal PreClose As Double, ByVal Low As Double, ByVal AvgRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long, ByVal TotalQty As Long, ByVal ExchType As String, ByVal sExch As String, ByVal bIsOnTop As Boolean, ByVal FullName As String)

        Try
            Dim arr_Depth As String()
            If frmMarketDep Is Nothing Then
                frmMarketDep = New FrmNewMarketDepth
                frmMarketDep.MdiParent = frmMDI
            End If
            frmMarketDep.Show()
            If bIsOnTop Then frmMarketDep.Activate()

            If CDbl(frmMarketDep.MarketDepth.TokenNo) = Token Then
                If frmMarketDep.Visible Then Exit Sub
            Else
                ' The six-slot array holds one best-price level: slot 1 bid quantity, slot 2 bid
                ' rate, slot 3 offer rate, slot 4 offer quantity, and slots 0 and 5 zero. With
                ' Option Strict Off, the numbers are converted to strings on assignment.
                ReDim arr_Depth(5)
                g_LastSelectScripCode = Token

                arr_Depth(0) = "0"
                arr_Depth(1) = BidQty
                arr_Depth(2) = BidRate
                arr_Depth(3) = OffRate
                arr_Depth(4) = OffQty
                arr_Depth(5) = "0"

                frmMarketDep.TokenNo = Token
                frmMarketDep.Exchange = sExch
                frmMarketDep.Symbol = Symbol
                frmMarketDep.ExchType = ExchType
                frmMarketDep.FullName = FullName
                frmMarketDep.MarketDepth.TokenNo = Token
                frmMarketDep.MarketDepth.Exchange = sExch
                frmMarketDep.MarketDepth.Symbol = Symbol
                frmMarketDep.MarketDepth.ExchType = ExchType
                ' The token and exchange must be set on the control before these requests and
                ' fills, which read them.
                frmMarketDep.MarketDepth.BestBid_OI_Req()
                frmMarketDep.MarketDepth.PopulateData(arr_Depth, TotalBidQty, TotalOffQty)
                frmMarketDep.MarketDepth.PopulateOtherLabels(CUInt(Token), Symbol, LastRate, LastQty, Time, Open, High, PreClose, Low, AvgRate, TotalBidQty, TotalOffQty, TotalQty)
                ReqForScripDetail(Token, sExch, ExchType)    ''for get scripdetail like upper band lower and Deliverable quantity
                frmMarketDep.ScripAdd1.fillScripAddControl(sExch, ExchType, Symbol, Token)
            End If
            ' Also runs when the same token is shown on a form that is not visible, so that form
            ' is displayed without repopulating its data.
            DisplayMarketDepth(frmMarketDep)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when an existing order (IsNewOrder 0 or less, iLocalOrderId above 0) has a
    ''' history row whose scrip, side, quantity and client all equal the arguments, with both orders
    ''' at market or both limit orders at the same rate. For example, a stored limit order for 100
    ''' at 50.5 matches 100 at 50.5 but not 100 at 51.
    ''' </summary>
    Public Function CheckForDuplicateOrder(ByVal iLocalOrderId As Integer, ByVal lScripCode As Long, ByVal sBuySell As String,
                                            ByVal lQty As Long, ByVal bAtMarket As Boolean,
                                            ByVal dRate As Double, ByVal sClientCode As String, ByVal IsNewOrder As Integer) As Boolean
        Try
            Dim strCondition As String
            Dim MyOrder As DataRow()
            Dim sStatus As String
            Dim bRateValidityOK As Boolean
            strCondition = ""
            sStatus = "P"
            bRateValidityOK = False
            If IsNewOrder > 0 Then Return False
            If iLocalOrderId > 0 Then
                strCondition = "LocalOrderId ='" & iLocalOrderId & "'"
                ' Only the first row that matches LocalOrderId is compared.
                MyOrder = GetDataRow(g_DSOrderHistory, strCondition)
                If MyOrder.GetUpperBound(0) >= 0 Then
                    If MyOrder(0).Item("ScripCode") = lScripCode And MyOrder(0).Item("BuySell") = sBuySell And
                        MyOrder(0).Item("qty") = lQty And MyOrder(0).Item("ClientCode") = sClientCode Then

                        ' strCondition is reused here to hold the at-market flag as "Y" or "N", in
                        ' the same form as the stored atmarket column.
                        strCondition = IIf(bAtMarket = True, "Y", "N")

                        If (MyOrder(0).Item("atmarket") = strCondition) And (strCondition = "Y") Then
                            bRateValidityOK = True
                        ElseIf (MyOrder(0).Item("Rate") = dRate) And (MyOrder(0).Item("atmarket") <> "Y") And (strCondition = "N") Then
                            bRateValidityOK = True
                        End If
                    End If
                End If
            End If
            Return bRateValidityOK
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try


    End Function

End Module
