' A user control part that sets up its scrip-name text boxes for autocomplete, each bound to one
' global name collection per exchange or segment, and toggles its market tool menu.
' UpdateonMasterDownload reads those globals when it is called, so it belongs after they are
' loaded. RemoveBinding clears only the cash box's list.
Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Stores nothing itself; reads and writes the menu strip's Visible flag directly.
    ''' </summary>
    Public Property MarketAnalyasisToolVisible() As Boolean
        Get
            Return Me.MenuStripMktTool.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.MenuStripMktTool.Visible = value
        End Set
    End Property
    Public Sub RemoveBinding()
        ' Only the cash box loses its list; its source and mode settings, and every other box, are
        ' left as they are.
        TxtScripNameCash.AutoCompleteCustomSource = Nothing
    End Sub
    ''' <summary>
    ''' Each call rebinds every box to whatever collection its global holds at that moment, so
    ''' calling it again after a reload picks up the new lists.
    ''' </summary>
    Public Sub UpdateonMasterDownload()
        Try


            TxtScripNameComm.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtScripNameComm.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtScripNameComm.AutoCompleteCustomSource = g_MCX_ScripName

            TxtScripNameCash.AutoCompleteSource = AutoCompleteSource.CustomSource
            ' The cash box alone uses Suggest, so it shows a dropdown without filling in text
            ' inline; every other box uses SuggestAppend.
            TxtScripNameCash.AutoCompleteMode = AutoCompleteMode.Suggest
            TxtScripNameCash.AutoCompleteCustomSource = g_NSECash_ScripName

            TxtScriNameCurr.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtScriNameCurr.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtScriNameCurr.AutoCompleteCustomSource = g_Currency_ScripName

            TxtMFScripNameNse.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtMFScripNameNse.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtMFScripNameNse.AutoCompleteCustomSource = g_MF_NSE_ScripName

            TxtMfScripnameBse.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtMfScripnameBse.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtMfScripnameBse.AutoCompleteCustomSource = g_MF_BSE_ScripName


            TxtDerivScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtDerivScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtDerivScripName.AutoCompleteCustomSource = g_NSEDeri_ScripName
            txtBSEDeriv.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtBSEDeriv.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            txtBSEDeriv.AutoCompleteCustomSource = g_BSEFO_ScripName

            TxtScripNameBse.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtScripNameBse.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtScripNameBse.AutoCompleteCustomSource = g_BSECash_ScripName


            TxtScripNameNcdex.AutoCompleteSource = AutoCompleteSource.CustomSource
            TxtScripNameNcdex.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtScripNameNcdex.AutoCompleteCustomSource = g_NCDEX_ScripName

            txtScripNameBseCurr.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtScripNameBseCurr.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            txtScripNameBseCurr.AutoCompleteCustomSource = g_BSECurrency_ScripName
            txtFOSpreadScripName.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtFOSpreadScripName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            txtFOSpreadScripName.AutoCompleteCustomSource = g_FO_Spread_ScripName
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


End Class
