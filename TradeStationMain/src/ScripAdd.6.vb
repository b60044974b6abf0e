' Fills the scrip-entry user control from an exchange code, an exchange type, a space-separated
' symbol string and a scrip code. fillScripAddControl sets the exchange and segment combos, writes
' the name into that segment's text box, then fills series, expiry, option type and strike,
' calling getInstrumentType to choose between futures and options. getInstrumentType looks the
' scrip up in the global g_ScripInHash table and, for "D" scrips, stores the scrip's expiry in the
' shared expiry field. The futures and options branches then format that field into the expiry
' combo, so the lookup must run before that formatting. Errors in either method go to ErrorLog
' instead of being raised.
Imports Functions.MyFunc

Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Symbol is expected as space-separated tokens: ar(0) is the name, ar(1) to ar(3) form the
    ''' expiry text and ar(4) and ar(5) hold the option type and strike, e.g. "NAME t1 t2 t3 CE
    ''' 5000" gives option CE and strike 5000. Branches that read ar(4) or ar(5) throw on shorter
    ''' symbols, and the catch below logs it, leaving the control partly filled.
    ''' </summary>
    Public Sub fillScripAddControl(ByVal Exchange As String, ByVal ExchType As String, ByVal Symbol As String, ByVal ScripCode As String)
        Try
            ' The flag is set first and is not cleared in this method, so any handler triggered by
            ' the control changes below sees it set.
            CallingFromMDnChart = True
            Dim Instname As String
            Dim Condition As String
            Dim Series As String
            Dim ar() As String
            ' Only the first token goes into the name boxes; the other tokens supply expiry,
            ' option type and strike.
            ar = Split(Symbol, " ")
            Symbol = ar(0)
            If Exchange = "N" Then
                CmbExch.SelectedIndex = 0
                If ExchType = "C" Then
                    cmbExchType.SelectedIndex = 0
                    TxtScripNameCash.Text = Symbol
                    TypedName = TxtScripNameCash.Text.Trim
                    ' The exchange argument is the first character of the combo text just
                    ' selected, so CmbExch must have been set first.
                    Condition = CreateEquityCondition1(1, CmbExch.Text.Substring(0, 1), 0, TxtScripNameCash.Text, "")
                    ' An empty condition skips the equity fill, but the series is still looked up
                    ' from the scrip code.
                    If Condition <> "" Then
                        FillEquityDataOnMDI(Condition)
                    End If
                    Series = GetSeries(Exchange, ExchType, ScripCode)
                    CmbSeries.Text = Series.Trim
                    TxtScripNameCash.Focus()
                ElseIf ExchType = "D" Then
                    ' Besides returning the instrument type, this call sets the shared expiry
                    ' field from the scrip master, which the formatting below reads.
                    Instname = getInstrumentType(ScripCode, Exchange, ExchType)
                    If Instname = "FUTIDX" Or Instname = "FUTSTK" Then
                        cmbExchType.SelectedIndex = 1
                        TxtDerivScripName.Text = Symbol
                        TypedName = TxtDerivScripName.Text.Trim
                        Condition = CreateDerivativeCondition("N"c, 7, "", TxtDerivScripName.Text.Trim, "", 0, "")
                        GetDistinctExpiry(Condition)
                        ' expiry holds seconds counted from 1980; "ddMMMyyy" renders it as day,
                        ' abbreviated month name and year with no separators.
                        CmbExpiry.Text = Format(SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                        TxtDerivScripName.Focus()
                    Else
                        cmbExchType.SelectedIndex = 2
                        TxtDerivScripName.Text = Symbol
                        TypedName = TxtDerivScripName.Text.Trim

                        ' When ar(4) is a real option type that the combo lacks, the combo gets
                        ' both CE and PE, not ar(4) itself; "XX" and a blank token add nothing.
                        If CmbOptionType.Items.IndexOf(ar(4)) < 0 And Trim(ar(4)) <> "XX" And Trim(ar(4)) <> "" Then
                            CmbOptionType.Items.Add("CE")
                            CmbOptionType.Items.Add("PE")
                        End If

                        CmbOptionType.Text = ar(4).Trim
                        FillExpiryAndStrikeRate()
                        CmbExpiry.Text = Format(SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                        CmbStrikeRate.Text = ar(5)
                        TxtDerivScripName.Focus()
                    End If
                ElseIf ExchType = "U" Then
                    Instname = getInstrumentType(ScripCode, Exchange, ExchType)
                    ' The currency lookup does not set expiry, so both currency branches build the
                    ' expiry text from symbol tokens ar(1) to ar(3) instead.
                    If Instname.ToUpper = "CURRFUT" Then
                        cmbExchType.SelectedIndex = 3
                        TxtScriNameCurr.Text = Symbol
                        TypedName = TxtScriNameCurr.Text.Trim
                        Condition = CreateCurrencyCondition(1, "", TxtScriNameCurr.Text.Trim, "", 0, "")
                        GetDistinctExpiry(Condition)
                        ' Joins three tokens with nothing between them, e.g. "a", "b" and "c"
                        ' become "abc".
                        CmbExpiry.Text = ar(1).Trim + ar(2).Trim + ar(3).Trim
                        TxtScriNameCurr.Focus()
                    Else
                        cmbExchType.SelectedIndex = 4
                        TxtScriNameCurr.Text = Symbol
                        TypedName = TxtScriNameCurr.Text.Trim
                        If CmbOptionType.Items.IndexOf(ar(4)) < 0 And Trim(ar(4)) <> "XX" And Trim(ar(4)) <> "" Then
                            CmbOptionType.Items.Add("CE")
                            CmbOptionType.Items.Add("PE")
                        End If

                        CmbOptionType.Text = ar(4).Trim
                        FillExpiryAndStrikeRate()
                        CmbExpiry.Text = ar(1).Trim + ar(2).Trim + ar(3).Trim
                        CmbStrikeRate.Text = ar(5)
                        TxtScriNameCurr.Focus()
                        Application.DoEvents()
                    End If
                ElseIf Exchange = "N" And ExchType = "X" Then
                    CmbExch.SelectedIndex = 3
                    TxtScripNameNcdex.Text = Symbol
                    ' The LostFocus handler runs once before the expiry is set and again after it,
                    ' so its second run sees the expiry text from the symbol.
                    TxtScripNameNcdex_LostFocus(0, Nothing)
                    ' The UBound check guards ar(3): a symbol of three tokens or fewer gets an
                    ' empty expiry rather than an exception.
                    If UBound(ar) > 2 Then
                        CmbExpiry.Text = ar(1).ToString.Trim + ar(2).ToString.Trim + ar(3).ToString.Trim
                    Else
                        CmbExpiry.Text = ""
                    End If
                    TxtScripNameNcdex_LostFocus(0, Nothing)

                    TxtScripNameNcdex.Focus()

                ElseIf ExchType = "S" Then
                    ' No name or expiry normalisation happens here; the name and scrip code are
                    ' handed to the LostFocus handler to finish the fill.
                    CmbExch.SelectedIndex = 5
                    TxtScripNameNSEL.Text = Symbol
                    TxtScripCode.Text = ScripCode
                    TxtScripNameNSEL_LostFocus(0, Nothing)
                ElseIf ExchType = "P" Then
                    ' The spread path reuses segment index 1 and picks contract type 1, then takes
                    ' the expiry as the single token ar(1), set after the handler has run.
                    cmbExchType.SelectedIndex = 1
                    cmbContractType.SelectedIndex = 1
                    txtFOSpreadScripName.Text = Symbol
                    txtFOSpreadScripName.Focus()
                    txtFOSpreadScripName_LostFocus(0, Nothing)
                    CmbExpiry.Text = ar(1).Trim
                    Application.DoEvents()
                End If
            ElseIf Exchange = "B" Then
                CmbExch.SelectedIndex = 1
                If ExchType = "C" Then
                    cmbExchType.SelectedIndex = 0
                    TxtScripNameBse.Text = Symbol
                    TypedName = TxtScripNameBse.Text.Trim
                    ' CmbExch now reads the BSE entry, so its first character is passed in place
                    ' of the NSE one used above.
                    Condition = CreateEquityCondition1(1, CmbExch.Text.Substring(0, 1), 0, TxtScripNameBse.Text, "")
                    If Condition <> "" Then
                        FillEquityDataOnMDI(Condition)
                    End If
                    Series = GetSeries(Exchange, ExchType, ScripCode)
                    CmbSeries.Text = Series.Trim
                    TxtScripNameBse.Focus()
                ElseIf ExchType = "D" Then
                    Instname = getInstrumentType(ScripCode, Exchange, ExchType)
                    If Instname = "FUTIDX" Or Instname = "FUTSTK" Then
                        cmbExchType.SelectedIndex = 1
                        txtBSEDeriv.Text = Symbol
                        TypedName = txtBSEDeriv.Text.Trim
                        Condition = CreateDerivativeCondition("B"c, 7, "", txtBSEDeriv.Text.Trim, "", 0, "")
                        GetDistinctExpiry(Condition)
                        CmbExpiry.Text = Format(SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                        txtBSEDeriv.Focus()
                    Else
                        cmbExchType.SelectedIndex = 2
                        txtBSEDeriv.Text = Symbol
                        TypedName = txtBSEDeriv.Text.Trim
                        If CmbOptionType.Items.IndexOf(ar(4)) < 0 And Trim(ar(4)) <> "XX" And Trim(ar(4)) <> "" Then
                            CmbOptionType.Items.Add("CE")
                            CmbOptionType.Items.Add("PE")
                        End If

                        CmbOptionType.Text = ar(4).Trim
                        FillExpiryAndStrikeRate()
                        CmbExpiry.Text = Format(SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                        CmbStrikeRate.Text = ar(5)
                        txtBSEDeriv.Focus()
                    End If
                ElseIf ExchType = "U" Then
                    Instname = getInstrumentType(ScripCode, Exchange, ExchType)
                    If Instname.ToUpper = "CURRFUT" Then
                        cmbExchType.SelectedIndex = 3
                        txtScripNameBseCurr.Text = Symbol
                        TypedName = txtScripNameBseCurr.Text.Trim
                        ' BSE currency futures use their own condition builder; the expiry text
                        ' still comes from the symbol tokens.
                        Condition = CreateCurrencyCondition_BSE(1, "", txtScripNameBseCurr.Text.Trim, "", 0, "")
                        GetDistinctExpiry(Condition)
                        CmbExpiry.Text = ar(1).Trim + ar(2).Trim + ar(3).Trim

                        txtScripNameBseCurr.Focus()
                    Else
                        cmbExchType.SelectedIndex = 4
                        txtScripNameBseCurr.Text = Symbol
                        TypedName = txtScripNameBseCurr.Text.Trim
                        If CmbOptionType.Items.IndexOf(ar(4)) < 0 And Trim(ar(4)) <> "XX" And Trim(ar(4)) <> "" Then
                            CmbOptionType.Items.Add("CE")
                            CmbOptionType.Items.Add("PE")
                        End If

                        CmbOptionType.Text = ar(4).Trim
                        FillExpiryAndStrikeRate()
                        CmbExpiry.Text = ar(1).Trim + ar(2).Trim + ar(3).Trim
                        CmbStrikeRate.Text = ar(5)
                        txtScripNameBseCurr.Focus()
                        Application.DoEvents()
                    End If
                End If

            ElseIf Exchange = "M" And ExchType = "D" Then

                CmbExch.SelectedIndex = 2
                TxtScripNameComm.Text = Symbol
                TxtScripNameComm_LostFocus(0, Nothing)
                TypedName = TxtScripNameComm.Text.Trim
                TxtScripNameComm.Focus()
                ' The token-based expiry set here is overwritten in both branches below by the
                ' formatted expiry field.
                If UBound(ar) > 2 Then
                    CmbExpiry.Text = ar(1).ToString.Trim + ar(2).ToString.Trim + ar(3).ToString.Trim
                Else
                    CmbExpiry.Text = ""
                End If
                ' The instrument type is read only after the commodity handler has run; FUTIDX or
                ' FUTSTK selects futures, and any other result selects options.
                Instname = getInstrumentType(ScripCode, Exchange, ExchType)
                If Instname = "FUTIDX" Or Instname = "FUTSTK" Then
                    cmbExchType.SelectedIndex = 0
                    TxtScripNameComm.Text = Symbol
                    TypedName = TxtScripNameComm.Text.Trim
                    Condition = CreateCommodityCondition(6, "M", 0, TxtScripNameComm.Text.Trim, "0", 0, "XX", "", "")
                    GetDistinctExpiry(Condition)
                    ' expiry was set by getInstrumentType just above from the commodity scrip's
                    ' master entry.
                    CmbExpiry.Text = Format(SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                    TxtScripNameComm.Focus()
                Else
                    cmbExchType.SelectedIndex = 1
                    TxtScripNameComm.Text = Symbol
                    TypedName = TxtScripNameComm.Text.Trim

                    If CmbOptionType.Items.IndexOf(ar(4)) < 0 And Trim(ar(4)) <> "XX" And Trim(ar(4)) <> "" Then
                        CmbOptionType.Items.Add("CE")
                        CmbOptionType.Items.Add("PE")
                    End If

                    CmbOptionType.Text = ar(4).Trim
                    FillExpiryAndStrikeRate()
                    CmbExpiry.Text = Format(SecondsFrom1980ToDt(expiry), "ddMMMyyy")
                    CmbStrikeRate.Text = ar(5)
                    TxtScripNameComm.Focus()
                End If
            ElseIf Exchange = "M" And ExchType = "U" Then
                ' No condition or expiry lookup is built for this exchange; the combos and text
                ' are set directly from the symbol tokens.
                CmbExch.SelectedIndex = 4
                Instname = getInstrumentType(ScripCode, Exchange, ExchType)
                If Instname.ToUpper = "CURRFUT" Then
                    cmbExchType.SelectedIndex = 0
                    TxtScripNameMcxSx.Text = Symbol

                    CmbExpiry.Text = ar(1).Trim + ar(2).Trim + ar(3).Trim
                Else
                    cmbExchType.SelectedIndex = 1
                    TxtScripNameMcxSx.Text = Symbol

                    CmbExpiry.Text = ar(1).Trim + ar(2).Trim + ar(3).Trim
                    ' Unlike the other option branches, only the missing type itself is added to
                    ' the combo.
                    If CmbOptionType.Items.IndexOf(ar(4)) < 0 And Trim(ar(4)) <> "XX" And Trim(ar(4)) <> "" Then
                        CmbOptionType.Items.Add(ar(4))
                    End If

                    CmbOptionType.Text = ar(4).Trim

                    CmbStrikeRate.Text = ar(5)
                    Application.DoEvents()
                End If

            End If

        Catch ex As Exception

            ' Any failure, including a short symbol or a missing hash entry, ends the fill at that
            ' point and is only logged.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ScripCode is a Long, so a String argument is converted implicitly; a non-numeric code throws
    ''' before the Try and reaches the caller's handler. Exchtype values other than "C", "D" or "U"
    ''' leave the Try without a Return, so the function returns Nothing.
    ''' </summary>
    Public Function getInstrumentType(ByVal ScripCode As Long, ByVal Exch As String, ByVal ExchType As String) As String  'Returns FUTIDX, FUTSTK, OPTIDX, OPTSTK, CURRFUT or CURROPT

        Dim StrikeRate As Double
        Dim ScripName As String
        Dim Instname As String = ""

        ' The new instance is replaced by the table entry when the key exists.
        Dim m_ScripMaster As New ScripMasterForHashTbl

        Try
            ' The key joins exchange, type and code as text, e.g. "N", "D" and 35001 give
            ' "ND35001"; an absent key returns the empty Instname.
            If g_ScripInHash.ContainsKey(Exch & ExchType & ScripCode) = True Then

                m_ScripMaster = g_ScripInHash.Item(Exch & ExchType & ScripCode) ' fill local structure with global structure

                ' Cash scrips have no instrument type and return an empty string.
                If Trim(m_ScripMaster.Exchtype) = "C" Then
                    Return ""
                ElseIf Trim(m_ScripMaster.Exchtype) = "D" Then
                    ' Writes the shared expiry field read by fillScripAddControl; a non-numeric or
                    ' out-of-range value throws and the catch returns an empty string.
                    expiry = CInt(Trim(m_ScripMaster.Expiry))
                    ScripName = Trim(m_ScripMaster.Name)
                    Dim CPType As String = Trim(m_ScripMaster.CpType)
                    StrikeRate = m_ScripMaster.StrikeRate
                    ' A contract is a future only when the option type is "XX" and the strike is
                    ' zero; e.g. "XX" with strike 5000 counts as an option.
                    If CPType = "XX" And StrikeRate = 0 Then
                        Instname = "FUT"
                    Else
                        Instname = "OPT"
                    End If

                    ' The first word of the name decides index versus stock: "NIFTY" and the four
                    ' other listed names give IDX, and every other name gives STK.
                    ScripName = Split(ScripName, " ")(0).ToUpper
                    If ScripName = "NIFTY" Or ScripName = "CNXIT" Or ScripName = "BANKNIFTY" Or ScripName = "JUNIOR" Or ScripName = "MINIFTY" Then
                        Instname = Instname + "IDX"
                    Else
                        Instname = Instname + "STK"
                    End If
                    Return Instname
                ElseIf Trim(m_ScripMaster.Exchtype) = "U" Then
                    ' An empty but non-null Instrument still passes this test, so only a Nothing
                    ' Instrument returns an empty string.
                    If m_ScripMaster.Instrument <> "" Or m_ScripMaster.Instrument IsNot Nothing Then
                        ' StrikeRate is not assigned in this branch and stays zero, so the CpType
                        ' value "XX" alone decides CURRFUT.
                        If m_ScripMaster.CpType = "XX" And StrikeRate = 0 Then
                            Instname = "CURRFUT"
                        Else
                            Instname = "CURROPT"
                        End If
                    Else
                        Return ""
                    End If
                    Return Instname
                End If

            Else
                ' Scrips missing from the table return the empty string that Instname was
                ' initialised to.
                Return Instname

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try
    End Function

End Class
