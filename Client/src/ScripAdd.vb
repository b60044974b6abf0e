' A Windows Forms user control that lets the user pick one instrument by exchange, segment, name
' and contract details, and raises OnScripAdd with the chosen code. Choosing an exchange rebuilds
' the segment list, and choosing a segment sets which boxes are visible, their autocomplete lists
' and their left positions. Each Enter, lost-focus or selection handler builds a filter with a
' Create*Condition helper and runs it through GetDataRow. The matching Fill* method writes the
' first row's code and name into the form and rebuilds the dependent combo lists. The
' m_bInCondition flag suppresses the change handlers while a fill writes into the boxes, so they
' do not clear TxtScripCode or start another lookup. CmdAdd_Click checks that the code and
' required selections are present, maps the exchange and segment to one-letter codes and raises
' the event; fillScripAddControl runs the same chain in reverse from stored codes.
Imports System.Data
Imports Functions.MyFunc

Public Class ScripAdd
#Region "CLASS LEVEL DECLARTIONS"
    ''' <summary>
    ''' Set by GetScripFullName to the first matching row's FullName, or "" when no row matches;
    ''' CmdAdd_Click declares a local of the same name, which hides this field inside that method.
    ''' </summary>
    Dim ScripFullName As String 'Stores Name of Scrip

    ''' <summary>
    ''' Re-entrancy guard shared by every lookup path. While True, the TextChanged handlers leave
    ''' TxtScripCode alone and the SelectedIndexChanged handlers return at once, so a Fill* method
    ''' can write into several boxes without one change starting another query.
    ''' </summary>
    Dim m_bInCondition As Boolean = False
    ''' <summary>
    ''' Written by getInstrumentType from the matched row's Expiry column and read back by
    ''' fillScripAddControl, so getInstrumentType must run before that method formats the expiry
    ''' text.
    ''' </summary>
    Dim expiry As Integer
    ''' <summary>
    ''' Raised only by CmdAdd_Click. Exch is one of N, B or M, ExchType is one of C, D, U or M, and
    ''' Symbol is the trimmed upper-case name from TxtScripName.
    ''' </summary>
    Public Event OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String)
#End Region

    ''' <summary>
    ''' Builds the exchange list in the order NSE, BSE, MCX. Later code relies on these positions:
    ''' SelectedIndex &lt;= 1 means NSE or BSE, and fillScripAddControl selects exchanges by index
    ''' 0, 1 and 2.
    ''' </summary>
    Private Sub CreateScripSelectiontool()
        Try
            'FOR CREATINBG COMMODITY CONTRACT CREATE CONTROL WITH EXCHANGE WISE SYMBOL NAME AND SERIES


            CmbExch.Items.Add("NSE")
            CmbExch.Items.Add("BSE")
            CmbExch.Items.Add("MCX")
            ' Setting index 0 raises CmbExch_SelectedIndexChanged, which sets up the NSE segments
            ' and layout as soon as the control loads.
            CmbExch.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reconfigures the form for the newly chosen exchange. MCX needs no segment, so the segment,
    ''' series and derivative boxes are hidden and only name, expiry and code remain. BSE and NSE
    ''' each get their own segment list, and the segment handler then sets visibility and
    ''' autocomplete. Every branch ends by emptying the name, series and expiry inputs, so no value
    ''' from the previous exchange is carried into the next lookup.
    ''' </summary>
    Private Sub CmbExch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbExch.SelectedIndexChanged
        Try
            'This is ExchangeSelectIndexChanged
            'Depending upon SelectedIndex of Exchange 
            'fill the SymbolType

            If CmbExch.Text = "MCX" Then

                'Make below controls visible False
                CmbExchType.Visible = False
                CmbSeries.Visible = False
                CmbInstrument.Visible = False
                CmbOptionType.Visible = False
                CmbStrikeRate.Visible = False
                'Make below controls Visible True
                CmbExpiry.Visible = True
                ' MCX contracts are looked up by name from TxtScripName against g_MCX_ScripName,
                ' so the derivative name box is not used for this exchange.
                TxtDerivScripName.Visible = False
                TxtScripName.Visible = True
                'Set AutoCompleteProperty 
                TxtScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
                TxtScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                'Fill CustomSource through ParticularSymbolsOnly
                TxtScripName.AutoCompleteCustomSource = g_MCX_ScripName

                'now is the place to give the place to txtbox which will be visible CmbExch,cmbExchtype,TxtScripName,cmbInstriment,txtDeriScripName,cmbExpiry,txtScripcode,CmdAdd
                'so put left position of all control with considering their origin control
                'Actually if can be done by writing general function but due to lack of time doing here only 

                ' For TxtscripName it will take 5 as spacing b/w two control

                TxtScripName.Left = CmbExch.Left + CmbExch.Width + 5
                ' Each box is placed 5 pixels to the right of the previous visible one. Example:
                ' CmbExch at Left 10 and Width 60 puts TxtScripName at 75; with TxtScripName Width
                ' 120, CmbExpiry goes to 200. CmdAdd shares TxtScripCode's Left value.
                CmbExpiry.Left = TxtScripName.Left + TxtScripName.Width + 5
                TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                CmdAdd.Left = TxtScripCode.Left

            ElseIf CmbExch.Text = "BSE" Then
                ' BSE offers only Equity and MutualFund. Clearing the list and then selecting
                ' index 0 raises the segment handler for Equity.
                CmbExchType.Items.Clear()
                CmbExchType.Items.Add("Equity")
                CmbExchType.Items.Add("MutualFund")
                CmbExchType.SelectedIndex = 0
                CmbExchType.Visible = True

                If CmbExchType.Items.Count > 0 Then
                    If CmbExchType.SelectedIndex = 0 Then
                        ' Calls the segment handler directly so the Equity visibility,
                        ' autocomplete source and layout are applied on this path, even if the
                        ' selection change above did not raise the event.
                        cmbExchType_SelectedIndexChanged(sender, e)
                    End If
                    CmbExchType.SelectedIndex = 0

                Else
                    TxtScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
                    TxtScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    TxtScripName.AutoCompleteCustomSource = g_NSECash_ScripName
                End If

            Else
                ' NSE offers five segments. Their text is compared literally in
                ' cmbExchType_SelectedIndexChanged and CmdAdd_Click, so renaming an entry here
                ' needs matching edits in both places.
                CmbExchType.Items.Clear()
                CmbExchType.Items.Add("Equity")
                CmbExchType.Items.Add("Futures")
                CmbExchType.Items.Add("Options")
                CmbExchType.Items.Add("Currency")
                CmbExchType.Items.Add("MutualFund")
                CmbExchType.SelectedIndex = 0
                CmbExchType.Visible = True

                If CmbExchType.Items.Count > 0 Then
                    If CmbExchType.SelectedIndex = 0 Then
                        cmbExchType_SelectedIndexChanged(sender, e)
                    End If
                    CmbExchType.SelectedIndex = 0

                Else
                    TxtScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
                    TxtScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    TxtScripName.AutoCompleteCustomSource = g_NSECash_ScripName
                End If

            End If
            'Clear TextBox and combobox control on selection of exchange
            TxtScripName.Text = ""
            ' TxtScripName was cleared just above; clearing the other name box, the expiry and the
            ' series as well removes any contract picked under the previous exchange.
            TxtDerivScripName.Text = ""
            CmbExpiry.Text = ""
            CmbSeries.Text = ""
            CmbExpiry.Items.Clear()
            CmbSeries.Items.Clear()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    'Done for control Switchig as per exchtype

    Private Sub cmbExchType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbExchType.SelectedIndexChanged


        'To make switching APPEND
        Try

            ' Applies the current segment. For BSE it picks the equity or mutual fund name list.
            ' It shows name and series for Equity/MutualFund, and instrument, derivative name and
            ' expiry for Futures/Options/Currency, with strike and option type only for Options.
            ' It refills the instrument list, sets the NSE autocomplete list, and lays out the
            ' visible boxes left to right.
            TxtScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend

            ' On BSE the name box completes from the mutual fund list for MutualFund and from the
            ' cash list for anything else.
            If CmbExch.Text = "BSE" Then
                If CmbExchType.Text.ToUpper = "MutualFund".ToUpper Then
                    TxtScripName.AutoCompleteCustomSource = g_MF_BSE_ScripName
                Else
                    TxtScripName.AutoCompleteCustomSource = g_BSECash_ScripName
                End If

            End If


            ' Segment checks compare exact text, so they depend on the strings added in
            ' CmbExch_SelectedIndexChanged; an MCX selection hides these boxes separately in that
            ' handler.
            TxtScripName.Visible = (CmbExchType.Text = "Equity" Or CmbExchType.Text = "MutualFund")
            CmbSeries.Visible = (CmbExchType.Text = "Equity" Or CmbExchType.Text = "MutualFund")
            CmbInstrument.Visible = (CmbExchType.Text = "Futures" Or CmbExchType.Text = "Options" Or CmbExchType.Text = "Currency")

            TxtDerivScripName.Visible = (CmbExchType.Text = "Futures" Or CmbExchType.Text = "Options" Or CmbExchType.Text = "Currency")
            CmbExpiry.Visible = (CmbExchType.Text = "Futures" Or CmbExchType.Text = "Options" Or CmbExchType.Text = "Currency")

            CmbStrikeRate.Visible = (CmbExchType.Text = "Options")
            CmbOptionType.Visible = (CmbExchType.Text = "Options")

            ' Setting SelectedIndex = 0 in each branch below raises
            ' cmbInstrument_SelectedIndexChanged, which queries the master for the first
            ' instrument and fills the expiry list.
            CmbInstrument.Items.Clear()
            If CmbExchType.Text = "Futures" Then
                CmbInstrument.Items.Add("FUTIDX")
                CmbInstrument.Items.Add("FUTSTK")
                CmbInstrument.SelectedIndex = 0
                TxtDerivScripName.Text = ""
            ElseIf CmbExchType.Text = "Currency" Then
                ' Currency expiries come from the matching rows in FillCurrencyData, not from the
                ' fixed near, next and far dates. The list is emptied so that method's "only when
                ' empty" test lets it rebuild.
                CmbExpiry.Items.Clear()
                CmbInstrument.Items.Add("FUTCUR")
                CmbInstrument.Items.Add("FUTIRD")
                CmbInstrument.SelectedIndex = 0
                TxtDerivScripName.Text = ""
            Else
                ' The Else branch also runs for Equity and MutualFund, so the hidden instrument
                ' box receives OPTIDX/OPTSTK there as well.
                CmbInstrument.Items.Add("OPTIDX")
                CmbInstrument.Items.Add("OPTSTK")
                CmbInstrument.SelectedIndex = 0
                TxtDerivScripName.Text = ""
            End If


            ' On NSE, equity and mutual fund names complete in TxtScripName; currency and the
            ' remaining segments (Futures, Options) complete in TxtDerivScripName from their own
            ' lists.
            If CmbExch.Text = "NSE" Then
                If CmbExchType.Text = "Equity" Then
                    TxtScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
                    TxtScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    TxtScripName.AutoCompleteCustomSource = g_NSECash_ScripName
                ElseIf CmbExchType.Text = "Currency" Then
                    TxtDerivScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
                    TxtDerivScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    TxtDerivScripName.AutoCompleteCustomSource = g_Currency_ScripName
                ElseIf CmbExchType.Text = "MutualFund" Then
                    TxtScripName.AutoCompleteCustomSource = g_MF_NSE_ScripName

                Else
                    TxtDerivScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
                    TxtDerivScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    TxtDerivScripName.AutoCompleteCustomSource = g_NSEDeri_ScripName
                End If
            End If

            If CmbExchType.Text = "Futures" Then

                ' Futures row: segment, instrument, derivative name, expiry, then code, each 5
                ' pixels after the previous box's right edge.
                CmbInstrument.Left = CmbExchType.Left + CmbExchType.Width + 5
                TxtDerivScripName.Left = CmbInstrument.Left + CmbInstrument.Width + 5
                CmbExpiry.Left = TxtDerivScripName.Left + TxtDerivScripName.Width + 5
                TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                CmdAdd.Left = TxtScripCode.Left

            ElseIf CmbExchType.Text = "Equity" Then

                TxtScripName.Left = CmbExchType.Left + CmbExchType.Width + 5
                CmbSeries.Left = TxtScripName.Left + TxtScripName.Width + 5
                TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5
                CmdAdd.Left = TxtScripCode.Left

            ElseIf CmbExchType.Text = "Options" Then

                ' Options adds option type and strike between expiry and code. With expiry ending
                ' at 400 and option type and strike each 50 wide, option type starts at 405,
                ' strike at 460 and code at 515.
                CmbInstrument.Left = CmbExchType.Left + CmbExchType.Width + 5
                TxtDerivScripName.Left = CmbInstrument.Left + CmbInstrument.Width + 5
                CmbExpiry.Left = TxtDerivScripName.Left + TxtDerivScripName.Width + 5
                CmbOptionType.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                CmbStrikeRate.Left = CmbOptionType.Left + CmbOptionType.Width + 5

                TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                CmdAdd.Left = TxtScripCode.Left

            ElseIf CmbExchType.Text = "Currency" Then

                CmbInstrument.Left = CmbExchType.Left + CmbExchType.Width + 5
                TxtDerivScripName.Left = CmbInstrument.Left + CmbInstrument.Width + 5
                CmbExpiry.Left = TxtDerivScripName.Left + TxtDerivScripName.Width + 5
                TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                CmdAdd.Left = TxtScripCode.Left

            ElseIf CmbExchType.Text = "MutualFund" Then

                TxtScripName.Left = CmbExchType.Left + CmbExchType.Width + 5
                CmbSeries.Left = TxtScripName.Left + TxtScripName.Width + 5
                TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5
                CmdAdd.Left = TxtScripCode.Left

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
   
    End Sub

    ''' <summary>
    ''' Runs an equity filter on g_DSScripMaster. When at least one row matches, it shows the first
    ''' row's code and name and lists every matched row's Series. The guard flag stays on during
    ''' these writes because setting TxtScripName would otherwise raise its TextChanged handler,
    ''' which would blank the code just written.
    ''' </summary>
    Public Sub FillEquityDataOnMDI(ByVal sSQL As String)
        Dim DRA() As DataRow
        Dim I As Short
        Try
            'we will find filled datarow on the condition given
            'by which we will check whether data is available or not
            DRA = GetDataRow(g_DSScripMaster, sSQL)
            ' GetUpperBound(0) is -1 for an empty array, so this test means at least one row
            ' matched; with no match the boxes keep their current contents.
            If DRA.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                'since datarow filled initialized from the first row
                'then scripcode will be scripcode as in datarow
                TxtScripCode.Text = Trim(DRA(0).Item("scripcode"))
                TxtScripName.Text = Trim(DRA(0).Item("name"))
                CmbSeries.Items.Clear()
                'as need list of series which are allowed for that symbol
                '"name" have been fetched hence series will be searched on that name
                For I = 0 To DRA.GetUpperBound(0)
                    ' Rows are added in the order GetDataRow returns them and are not
                    ' de-duplicated, so the same series can appear more than once.
                    CmbSeries.Items.Add(Trim(DRA(I).Item("Series")))
                Next
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Mutual fund version of the equity fill. It reads g_DSSchemeMaster and takes SchemeCode and
    ''' Symbol in place of scripcode and name, but fills the series list the same way.
    ''' </summary>
    Public Sub FillMutualFundData(ByVal sSQL As String)
        Dim DRA() As DataRow
        Dim I As Short
        Try
            'we will find filled datarow on the condition given
            'by which we will check whether data is available or not
            DRA = GetDataRow(g_DSSchemeMaster, sSQL)
            If DRA.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                'since datarow filled initialized from the first row
                'then scripcode will be scripcode as in datarow
                TxtScripCode.Text = Trim(DRA(0).Item("SchemeCode"))
                TxtScripName.Text = Trim(DRA(0).Item("Symbol"))
                CmbSeries.Items.Clear()
                'as need list of series which are allowed for that symbol
                '"name" have been fetched hence series will be searched on that name
                For I = 0 To DRA.GetUpperBound(0)
                    CmbSeries.Items.Add(Trim(DRA(I).Item("Series")))
                Next
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the MCX boxes from g_DSScripMaster. The name is cut to its first space-separated word,
    ''' and the code comes from the first row. With ShouldUpDateExpiry True the expiry list is
    ''' rebuilt from every matched row. With False, used after an expiry has been picked, the list
    ''' stays as it is and only the code is refreshed.
    ''' </summary>
    Public Sub FillCommodityDataOnMDI(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Dim DRA() As DataRow
        Dim I As Short
        Try
            'we will find filled datarow on the condition given
            'by which we will check whether data is available or not
            DRA = GetDataRow(g_DSScripMaster, sSQL)
            If DRA.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                'since datarow filled initialized from the first row
                'then scripcode will be scripcode as in datarow
                TxtScripCode.Text = CInt(DRA(0).Item("ScripCode"))
                ' Only the first word is kept, so a stored name "ABC XYZ" shows as "ABC", which is
                ' the form the name filters and autocomplete use.
                TxtScripName.Text = Trim(DRA(0).Item("name")).Split(" ")(0)
                If ShouldUpDateExpiry Then
                    CmbExpiry.Items.Clear()
                    'as need list of series which are allowed for that symbol
                    '"name" have been fetched hence series will be searched on that name
                    For I = 0 To DRA.GetUpperBound(0)
                        'Which Should be Might be blank hence next statement is necessary
                        If DRA(I).Item("Expiry") = -315532800 Then
                            ' A row whose Expiry equals this constant gets an empty entry in the
                            ' list, and the code is reset to the first row's.
                            CmbExpiry.Items.Add("")
                            TxtScripCode.Text = Trim(DRA(0).Item("scripcode"))
                        Else
                            ' Other expiries are turned from seconds into a date and shown as day,
                            ' three-letter month and four-digit year;
                            ' cmbExpiry_SelectedIndexChanged passes this text back in the
                            ' commodity filter.
                            CmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(DRA(I).Item("Expiry")), "ddMMMyyyy").ToString)
                        End If
                    Next
                Else
                    ' Code is taken as trimmed text here, not through CInt as in the branch above.
                    TxtScripCode.Text = Trim(DRA(0).Item("scripcode"))
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'to key down event of Txtscripname
    Private Sub txtScripName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtScripName.KeyDown
        ' Enter runs a lookup for the typed name and then tries an add. Index 0 or 1 (NSE, BSE)
        ' uses the mutual fund or equity filter chosen by segment; MCX uses the commodity filter.
        ' The filter builders get the exchange's first letter, N, B or M.
        Dim sFilter As String = ""

        Try
            If e.KeyCode = Keys.Enter Then
                'basically enter is pressed to get data on screen by condition
                'here condition is exchange and exchtype
                If CmbExch.SelectedIndex <= 1 Then
                    'condition for MutualFund
                    If CmbExchType.Text.ToUpper = "MutualFund".ToUpper Then
                        ' Level 1 filter by exchange letter and typed name with no series yet; an
                        ' empty result means no filter could be built, and then nothing is filled.
                        sFilter = CreateMutualFundCondition(1, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, "")
                        If sFilter <> "" Then
                            'to fill datarow
                            FillMutualFundData(sFilter)
                            If CmbSeries.Items.Count > 0 Then
                                CmbSeries.SelectedIndex = 0
                                TxtScripName.SelectionStart = 0
                                TxtScripName.SelectionLength = TxtScripName.Text.Length
                            End If
                        End If
                    Else
                        sFilter = CreateEquityCondition1(1, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, "")
                        If sFilter <> "" Then
                            ' Clearing the box raises TextChanged with the guard off, which
                            ' empties TxtScripCode, so the code shown afterwards comes only from
                            ' this lookup.
                            TxtScripName.Clear()
                            'fill data in control
                            FillEquityDataOnMDI(sFilter)
                            ' Picks the first series and selects the whole name so typing over it
                            ' starts a new search.
                            If CmbSeries.Items.Count > 0 Then
                                CmbSeries.SelectedIndex = 0
                                TxtScripName.SelectionStart = 0
                                TxtScripName.SelectionLength = TxtScripName.Text.Length
                            End If
                        End If
                    End If
                Else
                    'for ExchType of MCX and NCDEX
                    sFilter = CreateCommodityCondition(1, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, "0")
                    ' The commodity filter gets "0" as its expiry value, and the fill is told to
                    ' rebuild the expiry list from all matching rows.
                    If sFilter <> "" Then
                        'True is used to determined should we need to update expiry details in CmbExpiry
                        'if smbexpiry is already updated then there is no point of updating it
                        FillCommodityDataOnMDI(sFilter, True)
                        If CmbExpiry.Items.Count > 0 Then
                            CmbExpiry.SelectedIndex = 0
                            TxtScripName.SelectionStart = 0
                            ' After these branches the handler calls CmdAdd_Click. That method
                            ' exits when the code is still empty, so Enter on a name with no match
                            ' raises no event.
                            TxtScripName.SelectionLength = TxtScripName.Text.Length
                        End If
                    End If
                End If
                'to Simulate Add functioning if this scip is in selected portfoio or watch list 
                CmdAdd_Click(sender, e)
            ElseIf e.KeyCode = Keys.Escape Then

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    'when enter key is pressed on CmbSeries
    Private Sub cmbSeries_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSeries.KeyDown
        ' Enter on the series box narrows the lookup to level 2 with the typed name and series.
        ' The add then uses the code of that exact series row.
        Dim sFilter As String = ""
        Try
            If e.KeyCode = Keys.Enter Then
                If CmbExchType.Text.ToUpper = "MutualFund".ToUpper Then
                    sFilter = CreateMutualFundCondition(2, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, CmbSeries.Text)
                    If sFilter <> "" Then
                        FillMutualFundData(sFilter)
                        ' Here the add runs only when a filter was built, not after every Enter as
                        ' on the name box.
                        CmdAdd_Click(sender, e)
                    End If
                Else
                    sFilter = CreateEquityCondition1(2, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, CmbSeries.Text)
                    If sFilter <> "" Then
                        FillEquityDataOnMDI(sFilter)

                        'to Simulate Add functioning if this scip is in selected portfoio or watch list 
                        CmdAdd_Click(sender, e)
                    End If
                End If

            ElseIf e.KeyCode = Keys.Escape Then

            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    'when txtScripName is lossing focus
    Private Sub txtScripName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtScripName.LostFocus
        ' Runs the same name lookups as Enter on TxtScripName but does not add.
        ' fillScripAddControl calls it directly with placeholder arguments, which this method
        ' never reads.
        Dim sFilter As String = ""
        Try
            'On lossing focus everything will be same which happened when enterkey is pressed
            'except here scripcode is input
            If CmbExch.SelectedIndex <= 1 Then
                ' Lookup keys are the exchange initial and the typed name; the segment text
                ' decides between scheme master and scrip master.
                If CmbExchType.Text.ToUpper = "MutualFund".ToUpper Then
                    sFilter = CreateMutualFundCondition(1, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, "")
                    If sFilter <> "" Then
                        FillMutualFundData(sFilter)
                        If CmbSeries.Items.Count > 0 Then
                            CmbSeries.SelectedIndex = 0
                            TxtScripName.SelectionStart = 0
                            TxtScripName.SelectionLength = TxtScripName.Text.Length
                        End If
                    End If
                Else
                    sFilter = CreateEquityCondition1(1, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, "")
                    If sFilter <> "" Then
                        FillEquityDataOnMDI(sFilter)
                        If CmbSeries.Items.Count > 0 Then
                            CmbSeries.SelectedIndex = 0
                            TxtScripName.SelectionStart = 0
                            TxtScripName.SelectionLength = TxtScripName.Text.Length
                        End If
                    End If
                End If
            Else
                ' For any exchange after index 1 (MCX) the commodity filter is used.
                sFilter = CreateCommodityCondition(1, CmbExch.Text.Substring(0, 1), 0, TxtScripName.Text, "0")
                If sFilter <> "" Then
                    FillCommodityDataOnMDI(sFilter, True)
                    If CmbExpiry.Items.Count > 0 Then
                        CmbExpiry.SelectedIndex = 0
                        TxtScripName.SelectionStart = 0
                        TxtScripName.SelectionLength = TxtScripName.Text.Length
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    'When someone starts to write some letter in textbox
    Private Sub txtScripName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtScripName.TextChanged
        ' Any user edit to the name makes the shown code stale, so it is blanked and CmdAdd_Click
        ' will refuse to add until a lookup fills it again.
        Try
            'if we are in phase of adding condintion then textchanged will not be notified
            If m_bInCondition Then Return
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'Instumemnry Type
    Private Sub cmbInstrument_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbInstrument.SelectedIndexChanged

        Try
            ' Changing the instrument starts the derivative lookup from scratch. The expiry,
            ' option type and strike lists are emptied, then a level 0 filter on the instrument
            ' alone fills them through FillCurrencyData or FillDriData, and the first expiry is
            ' selected.
            If CmbInstrument.SelectedIndex = -1 Then Exit Sub
            If m_bInCondition Then Exit Sub

            ' The code is cleared first, so the later TxtScripCode <> "" check does not stop the
            ' lookup on this path.
            TxtScripCode.Text = ""


            Try


                'depending upon condition filld dataaat corresponding controls
                If CmbInstrument.SelectedIndex = -1 Then Exit Sub
                Dim sFilter As String = ""
                If TxtScripCode.Text <> "" Then Exit Sub
                If m_bInCondition Then Exit Sub
                If CmbInstrument.Text.Trim = "" Then Exit Sub
                ' The Fill* methods rebuild these lists only when they are empty, so clearing them
                ' here forces a full reload for the new instrument.
                CmbExpiry.Items.Clear()
                CmbOptionType.Items.Clear()
                CmbStrikeRate.Items.Clear()

                ' Kept on through the fills and the expiry selection below, so
                ' cmbExpiry_SelectedIndexChanged and the strike handlers return at once instead of
                ' running their own queries.
                m_bInCondition = True

                If CmbExchType.Text = "Currency" Then
                    ' Currency filter at level 0: only the instrument is given; name, expiry,
                    ' strike and option type are left blank or zero.
                    sFilter = CreateCurrCondition(0, Trim(CmbInstrument.Text), "", "", 0, "", "0")
                    If sFilter <> "" Then
                        FillCurrencyData(sFilter)
                        selectIndex()
                        If CmbExpiry.Items.Count > 0 Then
                            CmbExpiry.SelectedIndex = 0
                        End If
                    End If
                Else
                    sFilter = CreateDeriCondition(0, Trim(CmbInstrument.Text), "", "", 0, "")
                    If sFilter <> "" Then
                        ' The strike and option lists and the code are emptied again so
                        ' FillDriData rebuilds the strike and option lists for this instrument.
                        ClearStrikeRate()
                        FillDriData(sFilter)

                        selectIndex()
                        If CmbExpiry.Items.Count > 0 Then
                            CmbExpiry.SelectedIndex = 0
                        End If

                    End If
                End If
                m_bInCondition = False

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)

            Finally
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the Futures/Options boxes from g_DSScripMaster. The code and the first word of the
    ''' name come from the first row. If the strike list is empty it is rebuilt from rows whose
    ''' first name word matches. If the expiry list is empty it gets the three shared expiry dates.
    ''' Strike and option type are enabled only when a strike was found.
    ''' </summary>
    Public Sub FillDriData(ByVal SQL As String)

        Dim DRA() As DataRow
        Dim I As Integer = 0
        Dim sName As String = ""

        Try
            DRA = GetDataRow(g_DSScripMaster, SQL)
            If DRA.GetUpperBound(0) >= 0 Then
                TxtScripCode.Text = CInt(DRA(0).Item("ScripCode"))
                ' Split on space and keep the first part, so "ABC 123" becomes "ABC"; the loop
                ' below compares every row against this value.
                TxtDerivScripName.Text = (Split(DRA(0).Item("Name"), " "))(0)

                If CmbStrikeRate.Items.Count = 0 Then

                    For I = 0 To DRA.GetUpperBound(0)
                        'condition to check take only dataRowa which have same name as of Txtstockindexname.text
                        If TxtDerivScripName.Text.Trim <> ((Split(DRA(I).Item("Name"), " "))(0)) Then Continue For
                        ' Adds a strike only when it is above zero and not already in the list.
                        ' Futures rows, whose strike is zero, add nothing, so the list stays empty
                        ' for futures.
                        If CmbStrikeRate.Items.IndexOf(DRA(I).Item("StrikeRate")) < 0 And CInt(DRA(I).Item("StrikeRate")) > 0 Then
                            CmbStrikeRate.Items.Add(DRA(I).Item("StrikeRate")) ' add only distinct item
                        End If

                        ' Option types are kept distinct, and the XX value used on futures rows is
                        ' left out.
                        If CmbOptionType.Items.IndexOf(DRA(I).Item("CPType")) < 0 And ((Trim(DRA(I).Item("CPType"))) <> "XX") Then
                            CmbOptionType.Items.Add(Trim(DRA(I).Item("CPType"))) ' add only distinct item
                        End If
                    Next I
                End If

                If CmbExpiry.Items.Count = 0 Then
                    ' Expiries here do not come from the matched rows. They are the three shared
                    ' dates g_lNearExpiry, g_lNextExpiry and g_lFarExpiry, formatted with a
                    ' three-y year pattern, which prints a four-digit year in full.
                    CmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(g_lNearExpiry), "ddMMMyyy"))
                    CmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(g_lNextExpiry), "ddMMMyyy"))
                    CmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(g_lFarExpiry), "ddMMMyyy"))
                End If

                ' No strike means a futures contract, so strike and option type are disabled to
                ' stop selection events that would run an option lookup.
                If CmbStrikeRate.Items.Count = 0 Then
                    CmbStrikeRate.Enabled = False
                    CmbOptionType.Enabled = False

                Else
                    CmbStrikeRate.Enabled = True
                    CmbOptionType.Enabled = True

                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Currency version of FillDriData. It sets the code and first name word from the first row
    ''' and, only when the expiry list is empty, adds one formatted expiry for every matched row, in
    ''' row order and without removing repeats.
    ''' </summary>
    Public Sub FillCurrencyData(ByVal SQL As String)

        Dim DRA() As DataRow
        Dim I As Integer = 0
        Dim sName As String = ""

        Try
            DRA = GetDataRow(g_DSScripMaster, SQL)
            If DRA.GetUpperBound(0) >= 0 Then
                TxtScripCode.Text = CInt(DRA(0).Item("ScripCode"))
                TxtDerivScripName.Text = (Split(DRA(0).Item("Name"), " "))(0)
                
                ' Callers that want a new expiry list empty it first; when the list already has
                ' entries, a lookup keeps them and only updates the code and name.
                If CmbExpiry.Items.Count = 0 Then
                    For I = 0 To DRA.GetUpperBound(0)
                        CmbExpiry.Items.Add(Format(Functions.MyFunc.SecondsFrom1980ToDt(DRA(I).Item("Expiry")), "ddMMMyyy"))

                    Next I
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Used by CmdAdd_Click to find the description that goes with the event. It returns the first
    ''' matching row's FullName as text and also stores it in the ScripFullName field.
    ''' </summary>
    Public Function GetScripFullName(ByVal SQL As String) As String

        Dim DRA() As DataRow
        Dim I As Integer = 0
        Dim sName As String = ""

        Try
            DRA = GetDataRow(g_DSScripMaster, SQL)
            If DRA.GetUpperBound(0) >= 0 Then
                ' ToString turns a null column into text instead of failing, and only the first
                ' matching row is read.
                ScripFullName = DRA(0).Item("FullName").ToString
            Else
                ScripFullName = ""
            End If
            ' When no row matches, e.g. a mutual fund missing from the master, the name is empty.
            Return ScripFullName
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        Finally

        End Try
    End Function
    ''' <summary>
    ''' Enter on the derivative name goes straight to the add. It raises the event only when an
    ''' earlier lookup has already filled the code, since CmdAdd_Click returns on an empty code.
    ''' </summary>
    Private Sub TxtDerivScripName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDerivScripName.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then

                CmdAdd_Click(sender, e)

                Exit Sub

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the derivative name box runs a level 1 lookup with instrument and typed name. It
    ''' clears the code first, skips the lookup if no instrument is selected or the name is blank,
    ''' and selects the first strike and option type afterwards.
    ''' </summary>
    Private Sub TxtDerivScripName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDerivScripName.LostFocus

        Dim sFilter As String = ""
        Try

            If CmbInstrument.SelectedIndex = -1 Then Exit Sub
            TxtScripCode.Text = ""

            If TxtDerivScripName.Text.Trim = "" Then Exit Sub
            ' Raised so the fills and selectIndex below cannot start the strike, option or expiry
            ' handlers.
            m_bInCondition = True
            If CmbExchType.Text = "Currency" Then
                sFilter = CreateCurrCondition(1, Trim(CmbInstrument.Text), TxtDerivScripName.Text.Trim, "", 0, "", "0")
                If sFilter <> "" Then
                    ' The currency expiry list is rebuilt for the typed pair, because
                    ' FillCurrencyData only fills an empty list.
                    CmbExpiry.Items.Clear()
                    FillCurrencyData(sFilter)
                    selectIndex()
                End If
            Else
                sFilter = CreateDeriCondition(1, Trim(CmbInstrument.Text), TxtDerivScripName.Text.Trim, "", 0, "")
                If sFilter <> "" Then
                    ' Only the strike list is cleared. FillDriData therefore rebuilds strikes and
                    ' option types but keeps the existing expiry list, which holds the shared
                    ' dates.
                    CmbStrikeRate.Items.Clear()
                    FillDriData(sFilter)
                    selectIndex()
                End If
            End If
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub TxtDerivScripName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDerivScripName.TextChanged
        Try
            ' Same rule as for the equity name: a user edit clears the code, but writes made
            ' during a lookup do not.
            If m_bInCondition Then Return
            TxtScripCode.Text = ""

            Exit Sub
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'when enter key is pressed then also CmdAdd_click is called
    Private Sub CmbExpiry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbExpiry.KeyDown
        ' Enter on expiry tries the add with whatever code the last lookup left in TxtScripCode.
        Try
            If e.KeyCode = Keys.Enter Then
                CmdAdd_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'at changing the index Scripcode is made null
    'and related Control are filled with correct data based on what is entered in coorrsponding control
    Private Sub cmbExpiry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbExpiry.SelectedIndexChanged
        ' Picking an expiry narrows the lookup to level 2. Non-MCX Currency runs a currency
        ' filter, MCX runs a commodity filter on name and expiry text, and all other segments run
        ' a derivative filter that also rebuilds strike and option type.
        Dim sFilter As String
        Try
            ' The guard returns here when an expiry is selected during another lookup, for example
            ' after FillCommodityDataOnMDI or cmbInstrument_SelectedIndexChanged.
            If m_bInCondition Then Exit Sub
            TxtScripCode.Text = ""

            Try

                ' Currency skips the index checks, so an expiry typed or left as text still runs
                ' the currency lookup.
                If CmbExchType.Text.ToUpper <> "Currency".ToUpper Then
                    If CmbExpiry.SelectedIndex = -1 Then Exit Sub
                    If CmbInstrument.SelectedIndex = -1 Then Exit Sub
                End If
                If TxtScripCode.Text <> "" Then Exit Sub
                If m_bInCondition Then Exit Sub
                ' From here until the end the change handlers are muted; the strike and option
                ' lists are emptied so they can be rebuilt for the chosen expiry.
                m_bInCondition = True
                CmbOptionType.Items.Clear()
                CmbStrikeRate.Items.Clear()

                ' MCX hides the segment box but leaves its text, which may still say Currency.
                If CmbExch.Text.ToUpper <> "MCX".ToUpper And CmbExchType.Text.ToUpper = "Currency".ToUpper Then
                    sFilter = CreateCurrCondition(2, Trim(CmbInstrument.Text), TxtDerivScripName.Text.Trim, CmbExpiry.Text.Trim, 0, "", "0")
                    If sFilter <> "" Then
                        FillCurrencyData(sFilter)
                    End If
                ElseIf CmbExch.Text.ToUpper = "MCX".ToUpper Then
                    ' The "M" exchange letter is fixed, and the expiry text passed in is the
                    ' day-month-year string made by FillCommodityDataOnMDI.
                    sFilter = CreateCommodityCondition(2, "M", 0, TxtScripName.Text.Trim, CmbExpiry.Text.Trim)
                    ' False keeps the expiry list the user is choosing from and only refreshes the
                    ' code for that expiry's row.
                    FillCommodityDataOnMDI(sFilter, False)
                    selectIndex()
                Else
                    sFilter = CreateDeriCondition(2, Trim(CmbInstrument.Text), TxtDerivScripName.Text.Trim, CmbExpiry.Text.Trim, 0, "")
                    If sFilter <> "" Then
                        ClearStrikeRate()
                        FillDriData(sFilter)
                        selectIndex()
                    End If
                End If
                m_bInCondition = False

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)

            Finally
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first strike and the first option type when a strike list exists. It assumes an
    ''' option type entry exists whenever a strike does; any exception here is swallowed without
    ''' logging.
    ''' </summary>
    Private Sub selectIndex()
        Try

            If CmbStrikeRate.Items.Count > 0 Then
                CmbStrikeRate.SelectedIndex = 0
                CmbOptionType.SelectedIndex = 0
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Resets the code and both option lists and their text, so FillDriData's empty-list test
    ''' rebuilds strikes and option types.
    ''' </summary>
    Private Sub ClearStrikeRate()
        Try
            TxtScripCode.Clear()
            CmbStrikeRate.Items.Clear()
            CmbOptionType.Items.Clear()
            CmbStrikeRate.Text = ""
            CmbOptionType.Text = ""
        Catch ex As Exception : End Try
    End Sub
    ''' <summary>
    ''' Enter on the strike box runs the full level 4 lookup with instrument, name, expiry, strike
    ''' and option type, then tries the add. Strike, expiry and instrument must all be selected
    ''' first.
    ''' </summary>
    Private Sub cmbStrikeRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbStrikeRate.KeyDown
        Dim sFilter As String = ""

        Try
            'this should be done for keyPress only
            If CmbStrikeRate.SelectedIndex = -1 Then Exit Sub
            If CmbExpiry.SelectedIndex = -1 Then Exit Sub
            If CmbInstrument.SelectedIndex = -1 Then Exit Sub

            If m_bInCondition Then Exit Sub
            If CmbStrikeRate.Text.Trim = "" Then Exit Sub

            If e.KeyCode = Keys.Enter Then
                m_bInCondition = True
                ' The strike is passed as the combo's text; the other derivative calls pass 0 in
                ' this position.
                sFilter = CreateDeriCondition(4, Trim(CmbInstrument.Text), Trim(TxtDerivScripName.Text.Trim), CmbExpiry.Text, CmbStrikeRate.Text, CmbOptionType.Text)
                If sFilter <> "" Then
                    FillDriData(sFilter)
                    'to Simulate Add functioning if this scip is in selected portfoio or watch list 
                    CmdAdd_Click(sender, e)
                End If
                m_bInCondition = False
            ElseIf e.KeyCode = Keys.Escape Then

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Selecting a strike runs the same level 4 lookup as Enter but does not add; it only updates
    ''' the code for the exact contract.
    ''' </summary>
    Private Sub cmbStrikeRate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbStrikeRate.SelectedIndexChanged
        Dim sFilter As String = ""

        Try

            If CmbStrikeRate.SelectedIndex = -1 Then Exit Sub
            If m_bInCondition Then Exit Sub
            TxtScripCode.Text = ""

            Try
                'this should be done for keyPress only
                If CmbStrikeRate.SelectedIndex = -1 Then Exit Sub
                If CmbExpiry.SelectedIndex = -1 Then Exit Sub
                If CmbInstrument.SelectedIndex = -1 Then Exit Sub
                If m_bInCondition Then Exit Sub
                If CmbStrikeRate.Text.Trim = "" Then Exit Sub
                ' Set after every guard has passed, so an early exit leaves the flag unchanged.
                m_bInCondition = True
                sFilter = CreateDeriCondition(4, Trim(CmbInstrument.Text), Trim(TxtDerivScripName.Text.Trim), CmbExpiry.Text, CmbStrikeRate.Text, CmbOptionType.Text)
                If sFilter <> "" Then
                    FillDriData(sFilter)
                End If
                m_bInCondition = False

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            Finally
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'keyevent in control cmboptiontype
    Private Sub CmbOptionType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbOptionType.KeyDown
        ' Any key on the option type box runs the level 4 lookup once option type, strike and
        ' expiry are selected. Only Enter goes on to the add.
        Dim sFilter As String = ""

        Try
            If CmbOptionType.SelectedIndex = -1 Then Exit Sub
            If CmbStrikeRate.SelectedIndex = -1 Then Exit Sub
            If CmbExpiry.SelectedIndex = -1 Then Exit Sub
            If CmbOptionType.SelectedIndex = -1 Then Exit Sub
            If m_bInCondition Then Exit Sub

            ' The add below runs inside the guard, so a handler raised by the add's event cannot
            ' start another lookup.
            m_bInCondition = True
            sFilter = CreateDeriCondition(4, Trim(CmbInstrument.Text), Trim(TxtDerivScripName.Text), CmbExpiry.Text, CmbStrikeRate.Text, CmbOptionType.Text)
            If sFilter <> "" Then
                FillDriData(sFilter)
                Try
                    If e.KeyCode = Keys.Enter Then
                        'to Simulate Add functioning if this scip is in selected portfoio or watch list 
                        CmdAdd_Click(sender, e)
                    End If
                Catch ex As Exception : ErrorLog(ex.StackTrace, ex.ToString) : End Try

            End If
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Selecting an option type re-runs the level 4 lookup so the code matches the new option type
    ''' with the current strike and expiry.
    ''' </summary>
    Private Sub cmbOpttiontype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbOptionType.SelectedIndexChanged
        Try
            If CmbOptionType.SelectedIndex = -1 Then Exit Sub
            If m_bInCondition Then Exit Sub
            TxtScripCode.Text = ""

            Try
                If CmbOptionType.SelectedIndex = -1 Then Exit Sub
                If CmbStrikeRate.SelectedIndex = -1 Then Exit Sub
                If CmbExpiry.SelectedIndex = -1 Then Exit Sub
                If CmbOptionType.SelectedIndex = -1 Then Exit Sub
                Dim sFilter As String = ""
                If m_bInCondition Then Exit Sub
                m_bInCondition = True
                sFilter = CreateDeriCondition(4, Trim(CmbInstrument.Text), Trim(TxtDerivScripName.Text), CmbExpiry.Text, CmbStrikeRate.Text, CmbOptionType.Text)
                If sFilter <> "" Then
                    FillDriData(sFilter)
                End If
                m_bInCondition = False
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            Finally
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loading the control fills the exchange list, and through its selection change sets up the
    ''' NSE segments and layout.
    ''' </summary>
    Private Sub ScripAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            'This is First Step to fill the Scripadd control
            CreateScripSelectiontool()


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "PortFolio Level Buttons"

    'ADD Button click Event is Handled 
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        'Hear One point is that right now sets this exchange ,ExchType,ScripCode,Symbol
        'But if we provide combobox control at portfolio level in "Add Scrip Control " then we need to give option of selecting of that option also
        Dim Exch As String
        ' Raises OnScripAdd for the current selection. It exits silently if there is no code, if
        ' NSE Options lacks an expiry or strike, if NSE Futures lacks an expiry, or if MCX lacks
        ' an expiry. It then maps exchange and segment to letter codes, looks up the full name and
        ' raises the event.
        Dim Extype As String
        Dim ScripFullName As String


        Try
            ' Every lookup path writes TxtScripCode and every edit clears it, so an empty code
            ' means the current inputs match no row.
            If TxtScripCode.Text.Trim = "" Then
                Exit Sub
            End If
            If CmbExch.Text = "NSE" And CmbExchType.Text = "Options" Then
                If CmbExpiry.SelectedIndex = -1 Then
                    Exit Sub
                End If
                If CmbStrikeRate.SelectedIndex = -1 Then
                    Exit Sub
                End If

            ElseIf CmbExch.Text = "NSE" And CmbExchType.Text = "Futures" Then
                If CmbExpiry.SelectedIndex = -1 Then
                    Exit Sub
                End If
            ElseIf CmbExch.Text = "MCX" Then
                If CmbExpiry.SelectedIndex = -1 Then
                    Exit Sub
                End If

            End If
            'now if we have not exited that means that every thing is fine whether exchtype is not equity then expiry and cmbstrikrate etc
            'are also properly selected
            Exch = IIf(CmbExch.Text.ToUpper = "NSE", "N", IIf(CmbExch.Text.ToUpper = "BSE", "B", "M"))
            ' Example mapping: NSE with Currency gives Exch "N" and ExchType "U", NSE with Options
            ' gives "N" and "D", and MCX gives "M" and "D". BSE first gets "C" and then "M" if its
            ' segment is MutualFund.
            If Exch = "B" Then Extype = "C"
            If Exch = "M" Then Extype = "D"
            If Exch = "N" And CmbExchType.Text = "Equity" Then Extype = "C"
            If Exch = "N" And CmbExchType.Text = "Futures" Then Extype = "D"
            If Exch = "N" And CmbExchType.Text = "Options" Then Extype = "D"
            If Exch = "N" And CmbExchType.Text = "Currency" Then Extype = "U"
            If Exch = "N" And CmbExchType.Text.ToUpper = "MutualFund".ToUpper Then Extype = "M"
            If Exch = "B" And CmbExchType.Text.ToUpper = "MutualFund".ToUpper Then Extype = "M"

            'Now Raise the Add Event which will handled by calling form
            ScripFullName = GetScripFullName("Exch='" & Trim(Exch) & "' AND ExchType='" & Trim(Extype) & "' AND ScripCode='" & Trim(TxtScripCode.Text.Trim) & "'")

            ' The filter has the form Exch='N' AND ExchType='U' AND ScripCode='123'. FullName is
            ' empty when no row matches, and the symbol is sent trimmed and in upper case.
            RaiseEvent OnScripAdd(Exch, Extype, TxtScripCode.Text.Trim, TxtScripName.Text.Trim.ToUpper, ScripFullName)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the control from an exchange letter, segment letter, stored symbol and code, the
    ''' reverse of CmdAdd_Click. Each step sets the combo indexes so their change handlers rebuild
    ''' lists and layout, then writes the name and runs a lookup. The symbol is split on spaces and
    ''' only its first word is used as the name.
    ''' </summary>
    Public Sub fillScripAddControl(ByVal Exchange As String, ByVal ExchType As String, ByVal Symbol As String, ByVal ScripCode As String)

        Dim SplitSymbol() As String
        Try
            ' Later tokens are read by position: Options uses the fifth and sixth, and MCX joins
            ' the second to fourth into the expiry text.
            SplitSymbol = Split(Symbol, " ")
            Symbol = SplitSymbol(0)

            If Exchange = "N" Then
                CmbExch.SelectedIndex = 0
                ' Equity: NSE index 0 and segment index 0 select Equity, then the lost-focus
                ' lookup fills code and series for the name.
                If ExchType = "C" Then
                    CmbExchType.SelectedIndex = 0
                    TxtScripName.Text = Symbol
                    txtScripName_LostFocus(0, Nothing)
                ElseIf ExchType = "D" Then
                    ' getInstrumentType also sets the expiry field read below, so this call must
                    ' come before the expiry text is formatted.
                    Dim sIns As String = getInstrumentType(ScripCode)
                    If sIns = "FUTIDX" Or sIns = "FUTSTK" Then
                        ' Segment index 1 is Futures in the NSE list, and instrument index 0 or 1
                        ' matches the FUTIDX/FUTSTK order added by the segment handler.
                        CmbExchType.SelectedIndex = 1
                        If sIns = "FUTIDX" Then
                            CmbInstrument.SelectedIndex = 0
                        Else
                            CmbInstrument.SelectedIndex = 1
                        End If
                        TxtDerivScripName.Text = Symbol
                        ' The expiry is written as text in the same day, month, year pattern
                        ' FillDriData uses, so it matches an item already in the list.
                        CmbExpiry.Text = Format(MyChart.MyFunc.SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                    Else
                        CmbExchType.SelectedIndex = 2
                        If sIns = "OPTIDX" Then
                            CmbInstrument.SelectedIndex = 0
                        Else
                            CmbInstrument.SelectedIndex = 1
                        End If
                        TxtDerivScripName.Text = Symbol
                        CmbExpiry.Text = Format(MyChart.MyFunc.SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                        ' Options symbols must have at least six space-separated tokens; tokens
                        ' five and six become option type and strike text.
                        CmbOptionType.Text = SplitSymbol(4)
                        CmbStrikeRate.Text = SplitSymbol(5)
                        TxtDerivScripName.Focus()

                    End If
                ElseIf ExchType = "U" Then

                End If
            ElseIf Exchange = "B" Then
                ' BSE always restores as Equity at segment index 0, whatever ExchType was passed.
                CmbExch.SelectedIndex = 1
                CmbExchType.SelectedIndex = 0
                TxtScripName.Text = Symbol
                txtScripName_LostFocus(0, Nothing)

            ElseIf Exchange = "M" Then

                ' Index 2 is MCX, whose handler hides the segment box and sets up the name and
                ' expiry layout.
                CmbExch.SelectedIndex = 2

                TxtScripName.Text = Symbol
                txtScripName_LostFocus(0, Nothing)


                ' A symbol such as "X aa bb cc" has an upper bound of 3, so the expiry text
                ' becomes "aabbcc"; a symbol with two tokens or fewer leaves expiry empty.
                If UBound(SplitSymbol) > 1 Then
                    CmbExpiry.Text = SplitSymbol(1).ToString.Trim & SplitSymbol(2).ToString.Trim & SplitSymbol(3).ToString.Trim
                Else
                    CmbExpiry.Text = ""

                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a code in g_DSScripMaster and returns its instrument type. Cash rows return "".
    ''' Derivative rows return FUT or OPT plus IDX or STK and store their expiry in the shared
    ''' field. Currency rows return the Instrument column. Errors and missing codes return "".
    ''' </summary>
    Public Function getInstrumentType(ByVal ScripCode As Long) As String
        Dim sFilter As String = ""
        Dim DRA() As DataRow
        Dim sTemp As String = ""
        Dim Strike As Double
        Dim CPType As String
        Dim Name As String
        Try
            ' The code is compared as quoted text, the same way CmdAdd_Click builds its filter.
            sFilter = "ScripCode='" & CStr(ScripCode) & "'"
            DRA = GetDataRow(g_DSScripMaster, sFilter)
            If DRA.GetUpperBound(0) >= 0 Then
                If Trim(DRA(0).Item("ExchType")) = "C" Then
                    Return ""
                ElseIf Trim(DRA(0).Item("Exchtype")) = "D" Then
                    expiry = Trim(DRA(0).Item("Expiry"))
                    Name = Trim(DRA(0).Item("Name"))
                    CPType = DRA(0).Item("CPType")
                    Strike = DRA(0).Item("StrikeRate")
                    ' A futures row has option type XX and strike 0; any other pair is treated as
                    ' an option. Example: XX with strike 500 gives OPT.
                    If CPType = "XX" And Strike = 0 Then
                        sTemp = "FUT"
                    Else
                        sTemp = "OPT"
                    End If
                    Name = Split(Name, " ")(0).ToUpper
                    ' Only these five first-name words count as indices. Example: a name starting
                    ' NIFTY with XX and 0 gives FUTIDX, and a name starting ABC with strike 500
                    ' gives OPTSTK.
                    If Name = "NIFTY" Or Name = "CNXIT" Or Name = "BANKNIFTY" Or Name = "JUNIOR" Or Name = "MINIFTY" Then
                        sTemp = sTemp & "IDX"
                    Else
                        sTemp = sTemp & "STK"
                    End If

                    Return sTemp
                ElseIf Trim(DRA(0).Item("Exchtype")) = "U" Then
                    ' A null Instrument column falls back to FUTCUR.
                    If Not IsDBNull(DRA(0).Item("Instrument")) Then
                        Return DRA(0).Item("Instrument")
                    Else
                        'should be compulsory handled for all depending upon instrumnet if user hooked up then Instrumnt must be available in scripMaster
                        Return "FUTCUR"
                    End If
                End If

            Else
                ' sTemp is still "" here, so an unknown code gives the same result as a cash row.
                Return sTemp
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try

    End Function
   
    ''' <summary>
    ''' After the add button loses focus, input moves back to the exchange box so the next pick can
    ''' start right away.
    ''' </summary>
    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
        CmbExch.Focus()
    End Sub
#End Region

End Class
