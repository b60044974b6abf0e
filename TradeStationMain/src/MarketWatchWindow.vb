' Saves and restores a market watch window as a serializable snapshot of its position, size, group
' names, grid settings and scrip list. CraeteMyObject reads a live MarketWatch into the private
' fields, and ScripCodes turns its grid rows into a comma-separated string of Token|Exch|Exch Type
' entries. SetMaketWatch goes the other way: it applies the stored geometry and save flags,
' prepares the grid from the stored settings, and then calls PopulateGrid. PopulateGrid matches
' each saved entry against the global scrip master tables, fills one grid row per entry from
' master data and cached broadcast values, and drops rows whose codes matched nothing. The fields
' must be filled, by CraeteMyObject or by restoring a saved instance, before SetMaketWatch is
' called.
Imports C1.Win.C1FlexGrid
Imports Functions

<Serializable()> Public Class MarketWatchWindow
    Private sClientCode As String
    Private sWindowName As String
    ''' <summary>
    ''' Entries keep grid row order, and each is Token|Exch|Exch Type. A row with no token is stored
    ''' as -1|Z|Z so that its position survives a save and restore.
    ''' </summary>
    Private sScripCode As String
    ''' <summary>
    ''' The four geometry fields are copied from the window's Left, Top, Height and Width and
    ''' written back unchanged by SetMaketWatch.
    ''' </summary>
    Private lLeft As Long
    Private lTop As Long
    Private lHeight As Long
    Private lWidth As Long
    Private objGridSetting As CMWGridSetting
    ''' <summary>
    ''' Only the values "User Defined" and "PreDefined NSE" change how IsSaveGroup is applied, in
    ''' both SetMaketWatch and PopulateGrid.
    ''' </summary>
    Private sParentGrpName As String
    Private IsSaveGroup As Boolean

    Public Property ClientCode() As String
        Get
            Return sClientCode
        End Get
        Set(ByVal value As String)
            sClientCode = value
        End Set
    End Property
    Public Property WindowName() As String
        Get
            Return sWindowName
        End Get
        Set(ByVal value As String)
            sWindowName = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this replaces the whole list that PopulateGrid will load the next time SetMaketWatch
    ''' runs.
    ''' </summary>
    Public Property ScripCodesSet() As String
        Get
            Return sScripCode
        End Get
        Set(ByVal value As String)
            sScripCode = value
        End Set
    End Property

    ''' <summary>
    ''' ScripCodes runs last, after the scalar fields are set. If any step throws, the error is
    ''' logged and the fields assigned before it keep their new values, so the snapshot can be
    ''' partial.
    ''' </summary>
    Public Sub CraeteMyObject(ByVal MarketWatch As TradeStationMain.MarketWatch)
        Try

            ' The client code is taken from the global g_OrderRequestCode, not from the window.
            sClientCode = g_OrderRequestCode
            sWindowName = MarketWatch.GroupName
            sParentGrpName = MarketWatch.ParentGroupName
            IsSaveGroup = MarketWatch.DoSaveGroup
            lLeft = MarketWatch.Left
            lTop = MarketWatch.Top
            lHeight = MarketWatch.Height
            lWidth = MarketWatch.Width
            objGridSetting = MarketWatch.GetMyGridSetting("")
            sScripCode = ScripCodes(MarketWatch)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the data rows from 1 to Count-1 and skips row 0. For example, a row with Token 101,
    ''' Exch N and Exch Type C, followed by a row with no token, gives "101|N|C,-1|Z|Z".
    ''' </summary>
    Public Function ScripCodes(ByVal MarketWatch As TradeStationMain.MarketWatch) As String
        Dim sScripCodes As String = ""
        Try

            ' The index is a Short, so a grid with more than 32767 data rows raises an overflow,
            ' and the Catch below turns that into an empty result.
            For indx As Short = 1 To MarketWatch.Grid.Rows.Count - 1
                ' A missing token still adds an entry, so the count of entries always equals the
                ' count of data rows.
                If MarketWatch.Grid.Rows(indx).Item("Token") Is Nothing Then
                    sScripCodes = sScripCodes & CStr(-1) & "|Z|Z,"
                Else
                    sScripCodes = sScripCodes & MarketWatch.Grid.Rows(indx).Item("Token") & "|" & MarketWatch.Grid.Rows(indx).Item("Exch") & "|" & MarketWatch.Grid.Rows(indx).Item("Exch Type") & ","
                End If
            Next indx
            ' Removes the trailing comma. An empty grid produces no entries, and the empty string
            ' passes through unchanged.
            If sScripCodes.Length > 1 Then
                sScripCodes = sScripCodes.Substring(0, sScripCodes.Length - 1)
            End If

            ScripCodes = sScripCodes
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' An empty result is read by PopulateGrid as a watch with no scrips.
            ScripCodes = ""
        End Try
    End Function

    ''' <summary>
    ''' Restores the window in a fixed order: group names and flags, then geometry, then grid
    ''' settings, then rows. PopulateGrid sets the save flags again at its end, so its rules decide
    ''' their final values.
    ''' </summary>
    Public Sub SetMaketWatch(ByRef MarketWatch As MarketWatch)
        Try
            With MarketWatch
                .GroupName = sWindowName
                .ParentGroupName = sParentGrpName
                ' Only an exact "User Defined" match goes to IsGroupSave. Every other value,
                ' including Nothing, sets IsPreDefineGroupSave.
                If .ParentGroupName = "User Defined" Then
                    .IsGroupSave = IsSaveGroup
                Else
                    .IsPreDefineGroupSave = IsSaveGroup
                End If
                .Left = lLeft
                .Top = lTop
                .Width = lWidth
                .Height = lHeight
                ' Pending window messages are processed between the resize and the grid setup.
                System.Windows.Forms.Application.DoEvents()
                ' CheckNewColumns receives the stored settings before InitGrid and LoadSetting use
                ' them, so any change it makes reaches both calls.
                CheckNewColumns(objGridSetting)
                .InitGrid(objGridSetting)
                .LoadSetting(objGridSetting)
                ' Runs after the columns exist, because PopulateGrid writes cells by column name.
                PopulateGrid(MarketWatch)
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Matches the stored entries against g_DSScripMaster, and against g_DSSpreadScripMaster for
    ''' entries containing "P". Each match is written to the grid row whose position equals its
    ''' entry index plus one. ALScripCodesUnknwn acts as a keep list: entries never added to it are
    ''' removed at the end.
    ''' </summary>
    Private Sub PopulateGrid(ByRef MarketWatch As MarketWatch)
        Dim sCriteria, sCriteriaSpread As String
        Dim rowTrds() As DataRow
        Dim i1 As Integer = 0
        Dim indx As Integer = 0
        Dim rowSpread() As DataRow
        Dim ALScripCodes1 As New ArrayList
        Dim ALScripCodesUnknwn As New ArrayList
        Dim intPreviousInvalidScripIndex As New ArrayList
        Dim intIndxUnknown As Integer = -1
        Dim intPrevInvalidFoundIndx As New ArrayList
        Dim indxUnknown As Integer = 0
        Dim intCounter As Integer = 0
        Dim vSplitScripCodes() As String
        Dim blnSpreadExists As Boolean = False
        Try
            ' The window fills its container while rows are built. The Finally block undocks it
            ' and keeps the size it reached.
            MarketWatch.Dock = System.Windows.Forms.DockStyle.Fill
            ' With no entries, only the title is set. Exit Sub still runs the Finally block.
            If Trim(sScripCode) = "" Then
                MarketWatch.Text = "Market Watch :: " & Me.sWindowName & " :: " & "[" & CInt(MarketWatch.Grid.Rows.Count - 1) & " Scrips] |"
                Exit Sub
            End If
            vSplitScripCodes = sScripCode.Split(",")

            sCriteria = "ScripCode + Exch + ExchType in("

            sCriteriaSpread = "ScripCode + Exch + ExchType in("

            For indx = 0 To vSplitScripCodes.Length - 1
                ' Any entry containing the letter P anywhere is sent to the spread lookup. All
                ' other entries go to the plain master lookup.
                If vSplitScripCodes(indx).Contains("P") Then
                    ' The three parts are joined with no separator to match the ScripCode + Exch +
                    ' ExchType expression, so 101|N|C becomes '101NC'. An entry with fewer than
                    ' two bars throws, and the outer Catch logs it.
                    sCriteriaSpread = sCriteriaSpread & "'" & vSplitScripCodes(indx).Split("|")(0) & vSplitScripCodes(indx).Split("|")(1) & vSplitScripCodes(indx).Split("|")(2) & "',"
                    blnSpreadExists = True
                Else
                    sCriteria = sCriteria & "'" & vSplitScripCodes(indx).Split("|")(0) & vSplitScripCodes(indx).Split("|")(1) & vSplitScripCodes(indx).Split("|")(2) & "',"
                End If
            Next
            sCriteria = sCriteria & ")"
            sCriteriaSpread = sCriteriaSpread & ")"
            ' ALScripCodes1 keeps every entry, in order. Its index plus one is the grid row that
            ' entry will use.
            ALScripCodes1.AddRange(Split(sScripCode, ","))
            ' Each -1|Z|Z placeholder is added to the keep list, so the removal pass below leaves
            ' rows without a token in place.
            indxUnknown = ALScripCodes1.IndexOf("-1|Z|Z", 0)
            Do While indxUnknown >= 0
                intCounter += 1
                ALScripCodesUnknwn.Add("-1|Z|Z")
                intPreviousInvalidScripIndex.Add(indxUnknown + 1)
                indxUnknown = ALScripCodes1.IndexOf("-1|Z|Z", indxUnknown + 1)
            Loop


            ' rowSpread is only queried when a spread entry exists. Otherwise it stays Nothing,
            ' and the spread loop checks for that.
            rowTrds = GetDataRow(g_DSScripMaster, sCriteria, "")
            If blnSpreadExists Then
                rowSpread = GetDataRow(g_DSSpreadScripMaster, sCriteriaSpread, "")
            End If


            ' Both checks count only plain master rows. If the demo/trial limit of 50 is exceeded,
            ' the message is shown and the method exits before any row is filled. The 750 check
            ' only warns and then continues. Once g_MWMsgDisplayed is True, neither branch runs
            ' again.
            If g_IsDemoOrTrial And rowTrds.Length > 50 And g_MWMsgDisplayed = False Then
                MsgBox("With Demo/Trial ID you can not have more than 50 scrips in a market watch", MsgBoxStyle.Information, "Trade Station")
                g_MWMsgDisplayed = True
                Exit Sub
            ElseIf rowTrds.Length >= 750 And g_MWMsgDisplayed = False Then
                MsgBox("In future support for more than 750 scrips in one market watch will not be available. Please keep only 750 scrips in a market watch." & vbCrLf & "To quickly view scrip details for many scrips please use the F5 key to open Snap Quote/Market Depth window.", MsgBoxStyle.Information, "Trade Station")
                g_MWMsgDisplayed = True
            End If
            Application.DoEvents()
            MarketWatch.m_ScripCodes1 = ALScripCodes1
            ' One extra row is added for the header row, so entry k maps to row k+1.
            MarketWatch.Grid.Rows.Count = MarketWatch.m_ScripCodes1.Count + 1

            ' IndexOf returns the first match, so if an entry is duplicated only its first
            ' position is filled here. Later copies stay in the grid, because their value is
            ' already in the keep list.
            For i1 = 0 To rowTrds.GetUpperBound(0)
                Dim blrdcst As New BcastData
                intIndxUnknown = ALScripCodes1.IndexOf(rowTrds(i1).Item("ScripCode") & "|" & rowTrds(i1).Item("Exch") & "|" & rowTrds(i1).Item("ExchType"))
                If intIndxUnknown >= 0 Then
                    ' A position past the last row is not filled here. The master row index is
                    ' recorded so that the append loop below can add that row at the bottom.
                    If intIndxUnknown + 1 >= MarketWatch.Grid.Rows.Count Then
                        ALScripCodesUnknwn.Add(ALScripCodes1(intIndxUnknown))
                        intPrevInvalidFoundIndx.Add(i1)
                    Else
                        ALScripCodesUnknwn.Add(ALScripCodes1(intIndxUnknown))
                        ' Broadcast cache keys are the code parts joined with no separator. With
                        ' no cache entry, the row is filled from a newly constructed BcastData.
                        If alBCastdata1.ContainsKey(rowTrds(i1).Item("ScripCode") & rowTrds(i1).Item("Exch") & rowTrds(i1).Item("ExchType")) Then
                            blrdcst = alBCastdata1(rowTrds(i1).Item("ScripCode") & rowTrds(i1).Item("Exch") & rowTrds(i1).Item("ExchType"))
                        End If

                        With MarketWatch.Grid.Rows(intIndxUnknown + 1)
                            .Item("Token") = CLng(rowTrds(i1).Item("ScripCode"))

                            If IsDBNull(rowTrds(i1).Item("Instrument")) Then
                                .Item("Instrument Name") = ""
                            Else
                                .Item("Instrument Name") = Trim(rowTrds(i1).Item("Instrument"))
                            End If

                            ' In VB, And binds tighter than Or. The test is therefore: Exch M with
                            ' Expiry -315532800, or Exch N with type U or X and Expiry -1. In
                            ' either case the symbol becomes the first word of Name.
                            If (rowTrds(i1).Item("Exch") = "M") And (rowTrds(i1).Item("Expiry") = -315532800) Or ((rowTrds(i1).Item("Exch") = "N") And (rowTrds(i1).Item("Exchtype") = "U" Or rowTrds(i1).Item("ExchType") = "X")) And rowTrds(i1).Item("Expiry") = -1 Then
                                .Item("Symbol") = Split(Trim(rowTrds(i1).Item("Name")), " ").GetValue(0)
                            Else
                                .Item("Symbol") = Trim(rowTrds(i1).Item("Name"))
                                If rowTrds(i1).Item("ExchType") = "D" Or rowTrds(i1).Item("Exch") = "M" Or ((rowTrds(i1).Item("Exch") = "N") And (rowTrds(i1).Item("ExchType") = "U" Or rowTrds(i1).Item("ExchType") = "X")) Then
                                    ' A positive expiry is converted with SecondsFrom1980ToDt and
                                    ' shown as ddMMMyyyy. A zero or negative expiry leaves the
                                    ' Expiry cell blank and shortens the symbol to the first word
                                    ' of Name.
                                    If rowTrds(i1).Item("expiry") > 0 Then
                                        .Item("Expiry") = Format(MyFunc.SecondsFrom1980ToDt(rowTrds(i1).Item("expiry")), "ddMMMyyyy")
                                    Else
                                        .Item("Expiry") = ""
                                        .Item("Symbol") = Split(Trim(rowTrds(i1).Item("Name")), " ").GetValue(0)
                                    End If

                                Else
                                    .Item("Expiry") = ""
                                End If
                            End If
                            .Item("Scrip Name") = Trim(rowTrds(i1).Item("FullName"))
                            .Item("Category") = rowTrds(i1).Item("WireCat")
                            .Item("Exch") = rowTrds(i1).Item("Exch")
                            .Item("Exch Type") = rowTrds(i1).Item("ExchType")
                            ' Rows with Exch Type U are formatted to four decimals. All other rows
                            ' use two.
                            If rowTrds(i1).Item("ExchType") = "U" Then
                                .Format = "#0.0000"
                            Else
                                .Format = "#0.00"
                            End If
                            ' Grid rows with an even number use the rowOdd flag, and odd ones use
                            ' rowEven. Either flag chooses between chart images 4 and 5.
                            If (intIndxUnknown + 1) Mod 2 = 0 Then
                                If MarketWatch.rowOdd Then
                                    .Item("Chart") = MarketWatch.ImageList2.Images(4)
                                Else
                                    .Item("Chart") = MarketWatch.ImageList2.Images(5)
                                End If
                            Else
                                If MarketWatch.rowEven Then
                                    .Item("Chart") = MarketWatch.ImageList2.Images(4)
                                Else
                                    .Item("Chart") = MarketWatch.ImageList2.Images(5)
                                End If
                            End If

                            .Item("Series") = rowTrds(i1).Item("Series")
                            .Item("Lot Size") = CInt(rowTrds(i1).Item("mktlot"))
                            .Item("PClose") = blrdcst.Close
                            .Item("Last Rate") = blrdcst.LastRate
                            .Item("Open Interest") = 0
                            .Item("Last Qty") = blrdcst.LastQty
                            .Item("Time") = ""
                            .Item("Total Qty") = blrdcst.TotalQty
                            .Item("WAvgRt") = blrdcst.AvgRate
                            .Item("Open") = blrdcst.Open
                            .Item("High") = blrdcst.High
                            .Item("Low") = blrdcst.Low
                            .Item("Bid Rate") = blrdcst.BidRate
                            .Item("Bid Qty") = blrdcst.BidQty
                            .Item("Offer Rate") = blrdcst.OffRate
                            .Item("Offer Qty") = blrdcst.OffQty
                            .Item("Total Bid Qty") = blrdcst.TotalBidQty
                            .Item("Total Off Qty") = blrdcst.TotalOffQty
                            .Item("%Premium") = 0
                            ' Percent change is (LastRate - Close) / Close * 100, so a Close of
                            ' 200 and a LastRate of 210 give 5. A Close of zero or less shows 0
                            ' instead of dividing.
                            If blrdcst.Close > 0 Then
                                Dim dblAbsoluteChange As Double
                                dblAbsoluteChange = blrdcst.LastRate - blrdcst.Close
                                .Item("%Chg") = dblAbsoluteChange / blrdcst.Close * 100
                            Else
                                .Item("%Chg") = 0.0
                            End If
                            .Item("Value") = 0.0
                            .Item("High Open Interest") = 0
                            .Item("Low Open Interest") = 0
                            If IsDBNull(rowTrds(i1).Item("Units")) Then
                                .Item("Price Quatation Unit") = ""
                            Else
                                .Item("Price Quatation Unit") = Trim(rowTrds(i1).Item("Units"))
                            End If

                        End With

                    End If

                End If

            Next


            ' Spread rows use the same placement and keep-list logic as plain rows. They take
            ' Symbol and Scrip Name from Symbol plus the Expiry text, and Series from Series1.
            ' They set no Lot Size or Chart cell, and their Category and Price Quatation Unit are
            ' blank.
            If Not rowSpread Is Nothing Then
                If rowSpread.GetUpperBound(0) >= 0 Then
                    For i1 = 0 To rowSpread.GetUpperBound(0)
                        Dim blrdcst As New BcastData
                        intIndxUnknown = ALScripCodes1.IndexOf(rowSpread(i1).Item("ScripCode") & "|" & rowSpread(i1).Item("Exch") & "|" & rowSpread(i1).Item("ExchType"))
                        If intIndxUnknown >= 0 Then
                            If intIndxUnknown + 1 >= MarketWatch.Grid.Rows.Count Then
                                ALScripCodesUnknwn.Add(ALScripCodes1(intIndxUnknown))
                                intPrevInvalidFoundIndx.Add(i1)
                            Else
                                ALScripCodesUnknwn.Add(ALScripCodes1(intIndxUnknown))
                                If alBCastdata1.ContainsKey(rowSpread(i1).Item("ScripCode") & rowSpread(i1).Item("Exch") & rowSpread(i1).Item("ExchType")) Then
                                    blrdcst = alBCastdata1(rowSpread(i1).Item("ScripCode") & rowSpread(i1).Item("Exch") & rowSpread(i1).Item("ExchType"))
                                End If

                                With MarketWatch.Grid.Rows(intIndxUnknown + 1)
                                    .Item("Token") = CLng(rowSpread(i1).Item("ScripCode"))
                                    If IsDBNull(rowSpread(i1).Item("Instrument")) Then
                                        .Item("Instrument Name") = ""
                                    Else
                                        .Item("Instrument Name") = Trim(rowSpread(i1).Item("Instrument"))
                                    End If

                                    ' Expiry is used here as text from the spread table, not
                                    ' converted from seconds.
                                    .Item("Symbol") = Trim(rowSpread(i1).Item("Symbol")) & " " & Trim(rowSpread(i1).Item("Expiry"))

                                    .Item("Expiry") = Trim(rowSpread(i1).Item("Expiry"))
                                    .Item("Scrip Name") = Trim(Trim(rowSpread(i1).Item("Symbol"))) & " " & Trim(rowSpread(i1).Item("Expiry"))
                                    .Item("Category") = ""
                                    .Item("Exch") = rowSpread(i1).Item("Exch")
                                    .Item("Exch Type") = rowSpread(i1).Item("ExchType")
                                    If rowSpread(i1).Item("ExchType") = "U" Then
                                        .Format = "#0.0000"
                                    Else
                                        .Format = "#0.00"
                                    End If
                                    .Item("Series") = rowSpread(i1).Item("Series1")
                                    .Item("PClose") = blrdcst.Close
                                    .Item("Last Rate") = blrdcst.LastRate
                                    .Item("Open Interest") = 0
                                    .Item("Last Qty") = blrdcst.LastQty
                                    .Item("Time") = ""
                                    .Item("Total Qty") = blrdcst.TotalQty
                                    .Item("WAvgRt") = blrdcst.AvgRate
                                    .Item("Open") = blrdcst.Open
                                    .Item("High") = blrdcst.High
                                    .Item("Low") = blrdcst.Low
                                    .Item("Bid Rate") = blrdcst.BidRate
                                    .Item("Bid Qty") = blrdcst.BidQty
                                    .Item("Offer Rate") = blrdcst.OffRate
                                    .Item("Offer Qty") = blrdcst.OffQty
                                    .Item("Total Bid Qty") = blrdcst.TotalBidQty
                                    .Item("Total Off Qty") = blrdcst.TotalOffQty
                                    .Item("%Premium") = 0
                                    If blrdcst.Close > 0 Then
                                        Dim dblAbsoluteChange As Double
                                        dblAbsoluteChange = blrdcst.LastRate - blrdcst.Close
                                        .Item("%Chg") = dblAbsoluteChange / blrdcst.Close * 100
                                    Else
                                        .Item("%Chg") = 0.0
                                    End If
                                    .Item("Value") = 0.0
                                    .Item("High Open Interest") = 0
                                    .Item("Low Open Interest") = 0
                                    .Item("Price Quatation Unit") = ""
                                End With
                            End If

                        End If
                    Next
                End If
            End If


            ' The loop runs backwards so that RemoveAt does not shift entries not yet visited.
            ' Grid row i1+1 is removed together with list entry i1, which keeps the two aligned.
            For i1 = MarketWatch.m_ScripCodes1.Count - 1 To 0 Step -1
                Dim indMW As Integer = ALScripCodesUnknwn.IndexOf(MarketWatch.m_ScripCodes1(i1))
                If indMW < 0 Then
                    MarketWatch.m_ScripCodes1.RemoveAt(i1)
                    MarketWatch.Grid.Rows.Remove(i1 + 1)
                End If
            Next

            'Corrected the scripcode order 
            For i1 = 0 To intPrevInvalidFoundIndx.Count - 1


                ' Each recorded master row gets a new row appended at the bottom, after the
                ' removal pass. It is filled from rowTrds at the recorded index, using the cache
                ' when an entry exists.
                Dim blrdcst1 As New BcastData
                MarketWatch.Grid.Rows.Add()

                If alBCastdata1.ContainsKey(rowTrds(intPrevInvalidFoundIndx(i1)).Item("ScripCode") & rowTrds(intPrevInvalidFoundIndx(i1)).Item("Exch") & rowTrds(intPrevInvalidFoundIndx(i1)).Item("ExchType")) Then
                    blrdcst1 = alBCastdata1(rowTrds(intPrevInvalidFoundIndx(i1)).Item("ScripCode") & rowTrds(intPrevInvalidFoundIndx(i1)).Item("Exch") & rowTrds(intPrevInvalidFoundIndx(i1)).Item("ExchType"))
                End If

                With MarketWatch.Grid.Rows(MarketWatch.Grid.Rows.Count - 1)
                    .Item("Token") = CLng(rowTrds(intPrevInvalidFoundIndx(i1)).Item("ScripCode"))
                    If (rowTrds(i1).Item("Exch") = "M") And (rowTrds(intPrevInvalidFoundIndx(i1)).Item("Expiry") = -315532800) Then
                        .Item("Symbol") = Split(Trim(rowTrds(intPrevInvalidFoundIndx(i1)).Item("Name")), " ").GetValue(0)
                    Else
                        .Item("Symbol") = Trim(rowTrds(intPrevInvalidFoundIndx(i1)).Item("Name"))
                        If rowTrds(i1).Item("ExchType") = "D" Or rowTrds(intPrevInvalidFoundIndx(i1)).Item("Exch") = "M" Then
                            .Item("Expiry") = Format(MyFunc.SecondsFrom1980ToDt(rowTrds(intPrevInvalidFoundIndx(i1)).Item("expiry")), "ddMMMyyyy")
                        Else
                            .Item("Expiry") = ""
                        End If
                    End If
                    .Item("Category") = rowTrds(intPrevInvalidFoundIndx(i1)).Item("WireCat")
                    .Item("Exch") = rowTrds(intPrevInvalidFoundIndx(i1)).Item("Exch")
                    .Item("Exch Type") = rowTrds(intPrevInvalidFoundIndx(i1)).Item("ExchType")
                    If rowTrds(intPrevInvalidFoundIndx(i1)).Item("ExchType") = "U" Then
                        .Format = "#0.0000"
                    Else
                        .Format = "#0.00"
                    End If
                    .Item("Scrip Name") = Trim(rowTrds(intPrevInvalidFoundIndx(i1)).Item("FullName"))
                    .Item("Category") = rowTrds(intPrevInvalidFoundIndx(i1)).Item("WireCat")
                    .Item("Series") = rowTrds(intPrevInvalidFoundIndx(i1)).Item("Series")
                    .Item("Lot Size") = CInt(rowTrds(intPrevInvalidFoundIndx(i1)).Item("mktlot"))
                    .Item("PClose") = blrdcst1.Close
                    .Item("Last Rate") = blrdcst1.LastRate
                    .Item("Open Interest") = 0
                    .Item("Last Qty") = blrdcst1.LastQty
                    .Item("Time") = ""
                    .Item("Total Qty") = blrdcst1.TotalQty
                    .Item("WAvgRt") = blrdcst1.AvgRate
                    .Item("Open") = blrdcst1.Open
                    .Item("High") = blrdcst1.High
                    .Item("Low") = blrdcst1.Low
                    .Item("Bid Rate") = blrdcst1.BidRate
                    .Item("Bid Qty") = blrdcst1.BidQty
                    .Item("Offer Rate") = blrdcst1.OffRate
                    .Item("Offer Qty") = blrdcst1.OffQty
                    .Item("Total Bid Qty") = blrdcst1.TotalBidQty
                    .Item("Total Off Qty") = blrdcst1.TotalOffQty
                    .Item("%Premium") = 0
                    If blrdcst1.Close > 0 Then
                        Dim dblAbsoluteChange As Double
                        dblAbsoluteChange = blrdcst1.LastRate - blrdcst1.Close
                        .Item("%Chg") = dblAbsoluteChange / blrdcst1.Close * 100
                    Else
                        .Item("%Chg") = 0.0
                    End If
                    .Item("Value") = 0.0
                    If IsDBNull(rowTrds(i1).Item("Units")) Then
                        .Item("Price Quatation Unit") = ""
                    Else
                        .Item("Price Quatation Unit") = Trim(rowTrds(i1).Item("Units"))
                    End If
                End With
            Next i1

            ' Rates are requested only for plain master rows. The spread rows are not passed.
            MarketWatch.RequestForRate(rowTrds, True)

            ' The first data row is selected when at least one row remains.
            If MarketWatch.Grid.Rows.Count > 1 Then
                MarketWatch.Grid.Rows(1).Selected = True
            End If
            ' The title shows the data row count, which excludes the header row.
            MarketWatch.Text = "Market Watch :: " & Me.sWindowName & " :: " & "[" & CInt(MarketWatch.Grid.Rows.Count - 1) & " Scrips] |"
            ' The group name is compared case-insensitively here. A blank window name, or a saved
            ' "User Defined" group, sets IsGroupSave and leaves IsPreDefineGroupSave as it was. A
            ' saved "PreDefined NSE" group sets IsPreDefineGroupSave. Any other case clears both
            ' flags.
            If Not sParentGrpName Is Nothing Then
                If Me.sWindowName = "" Or (IsSaveGroup And sParentGrpName.ToUpper() = "User Defined".ToUpper()) Then
                    MarketWatch.IsGroupSave = True
                ElseIf IsSaveGroup And sParentGrpName.ToUpper() = "PreDefined NSE".ToUpper() Then
                    MarketWatch.IsPreDefineGroupSave = True
                Else
                    MarketWatch.IsGroupSave = False
                    MarketWatch.IsPreDefineGroupSave = False
                End If
            Else
                ' A missing parent group clears both flags, whatever IsSaveGroup holds.
                MarketWatch.IsGroupSave = False
                MarketWatch.IsPreDefineGroupSave = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' This runs after every path, including the early exits and logged errors. It
            ' autosizes the rows, undocks the window at its current height, and narrows it by 20.
            MarketWatch.Grid.AutoSizeRows()
            Dim lPnlWidth As Int32 = MarketWatch.Width
            Dim lPnlHeight As Int32 = MarketWatch.Height
            MarketWatch.Dock = System.Windows.Forms.DockStyle.None
            MarketWatch.Height = lPnlHeight
            MarketWatch.Width = lPnlWidth - 20

        End Try
    End Sub
End Class
