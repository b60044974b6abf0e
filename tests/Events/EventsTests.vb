' Drives windows of TradeStationMain through their events. The reflection helpers reach their
' Friend controls and raise the protected On methods of Control, so the handlers run as if a user
' typed, left a field or clicked. The tests share module-level state such as g_DSScripMaster,
' fReports and g_ErrorLog25, which is why parallel test runs are turned off for the assembly.
' xUnit creates a new instance for each test, so the constructor sets the login state again before
' every one.
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Controls whose events had no handler joined, driven through their events.
Public Class EventsTests

    ''' <summary>What the login leaves for these windows: the server time and the settings.</summary>
    Public Sub New()
        ' LoginDt is reached by reflection on the assembly that holds ScripAdd, and it is set with
        ' Nothing as the target because it is a shared field.
        GetType(ScripAdd).Assembly.GetType("TradeStationMain.GlobalParam").GetField("LoginDt").SetValue(Nothing, Now)
        GenSetting(1)
    End Sub

    ''' <summary>A Friend control of a form or user control.</summary>
    Private Shared Function Ctl(ByVal target As Object, ByVal name As String) As Object
        ' NonPublic is included because the designer's controls are not public. An unknown name
        ' makes GetProperty return Nothing, and the call then throws.
        Return target.GetType.GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>Raises a control event (OnLostFocus, OnGotFocus ...) as Windows Forms does.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal onEvent As String)
        ' The On methods are protected, so they are found on the Control type with NonPublic and
        ' invoked with empty event args.
        GetType(Control).GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub CashNameFillsSeriesAndAddRaisesTheScrip()
        Dim t As New DataTable
        For Each c As String In {"Exch", "ExchType", "ScripCode", "Name", "Series", "FullName", "WireCat"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("N", "C", "1594", "INFY", "EQ", "INFOSYS LTD", "A")
        t.Rows.Add("N", "C", "2001", "TCS", "EQ", "TATA CONSULTANCY", "A")
        t.Rows.Add("B", "C", "500209", "INFY", "A", "INFOSYS LTD", "A")
        g_DSScripMaster = New DataSet
        g_DSScripMaster.Tables.Add(t)
        Dim f As New Form, sa As New ScripAdd
        f.Controls.Add(sa)
        ' Showing the form creates the control's handles and runs its load code before the fields
        ' are driven.
        f.Show()
        Dim added() As String = Nothing
        AddHandler sa.OnScripAdd, Sub(x, y, code, sym, full, cat) added = {x, y, code, sym, full, cat}

        Dim box As TextBox = Ctl(sa, "TxtScripNameCash")
        box.Text = "INF"
        ' Two of the three rows have a name starting with INF, yet only EQ is expected in the
        ' series list, so the row of exchange B with series A must stay out of it.
        Raise(box, "OnLostFocus")
        Assert.Equal({"EQ"}, CType(Ctl(sa, "CmbSeries"), ComboBox).Items.Cast(Of String).ToArray)
        CType(Ctl(sa, "CmdAdd"), Button).PerformClick()
        ' The raised arguments follow the row's Exch, ExchType, ScripCode, Name, FullName and
        ' WireCat columns, and the series is not among them.
        Assert.Equal({"N", "C", "1594", "INFY", "INFOSYS LTD", "A"}, added)
        f.Close()
    End Sub

    <Fact>
    Public Sub ReportLoadBuildsItsGrids()
        fReports = New frmReport
        Dim r As frmReport = fReports
        ' Cleared first so the assertion below sees only what this load logged.
        g_ErrorLog25.Clear()
        r.Show()
        Assert.Same(Ctl(r, "TabOrders"), r.grOrders.Parent)
        Assert.Same(Ctl(r, "TabVTTSIPorders"), r.grOrdersGTTSIP.Parent)
        Assert.True(r.grOrders.Columns.Contains("Expand") And r.grOrdersGTTSIP.Columns.Count > 0)
        Assert.True(r.grTrades.Columns.Count > 0 And r.grNetPos.Columns.Count > 0 And r.grHoldingsAPI.Columns.Count > 0)
        Assert.Equal(14, r.grMargin.Rows.Count)
        ' No broker answers here, so only the fetch of the books may fail.
        Assert.Equal("", String.Join(vbLf, g_ErrorLog25.Cast(Of String).Where(Function(e) Not e.Contains(": at System.Net."))))
        r.Dispose()
    End Sub

    <Fact>
    Public Sub BasketValidityChangesTheOrdersValidUptoDate()
        Dim t As New DataTable
        For Each c As String In {"Exch", "ExchType", "ScripCode", "Name", "Series", "FullName", "WireCat", "mktLot", "TradeforTrade", "Expiry", "TickSize"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("N", "C", "1594", "INFY", "EQ", "INFOSYS LTD", "A", "1", "N", "0", "5")
        g_DSScripMaster = New DataSet
        g_DSScripMaster.Tables.Add(t)
        Dim b As New frmBasketOrder
        b.Show()
        CType(Ctl(b, "quavotraClientCode"), TextBox).Text = "CLIENT1"
        Dim symbol As TextBox = Ctl(b, "txtSymbol")
        symbol.Text = "INFY"
        ' The symbol must be resolved from the table on losing focus before Add. Each validity is
        ' chosen before its own click, so each row takes the validity that is current at that
        ' click.
        Raise(symbol, "OnLostFocus")
        Dim validity As ComboBox = Ctl(b, "cmbValidity"), grid As DataGridView = Ctl(b, "grdOrderData")
        validity.SelectedItem = "VTD"
        CType(Ctl(b, "btnAdd"), Button).PerformClick()
        validity.SelectedItem = "DAY"
        CType(Ctl(b, "btnAdd"), Button).PerformClick()
        Assert.Equal(2, grid.Rows.Count)
        ' VTD rows are expected to run to the day after GetDate, and DAY rows to GetDate's own
        ' date.
        Assert.Equal({"VTD", GetDate.Date.AddDays(1)}, {grid.Rows(0).Cells("Validity").Value, grid.Rows(0).Cells("Valid UpTo").Value})
        Assert.Equal({"DAY", GetDate.Date}, {grid.Rows(1).Cells("Validity").Value, grid.Rows(1).Cells("Valid UpTo").Value})
        b.Dispose()
    End Sub
End Class
