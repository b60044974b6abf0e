Imports Xunit
Imports Mutual_Fund

Public Class MutualFundTests

    ' A scheme master of one NSE scheme, as SchemeMasterMF.bin holds it.
    Private Shared Sub LoadSchemeMaster()
        Dim t As New DataTable
        For Each c As String In {"SchemeCode", "Exch", "Symbol", "Name", "NAVDate", "QtyDecIndicator", "ValDecIndicator", "MinSubscrFresh", "MinSubscrAddl"}
            t.Columns.Add(c, If(c = "Exch" OrElse c = "Symbol" OrElse c = "Name", GetType(String), GetType(Double)))
        Next
        t.Rows.Add(101, "N", "HDFCTOP", "Top 100 Fund", 0, 3, 2, 5000, 1000)
        Module1.g_DSSchemeMaster = New DataSet
        Module1.g_DSSchemeMaster.Tables.Add(t)
    End Sub

    <Fact>
    Public Sub SchemeGroupIsSavedAndReadBack()
        Module1.g_OrderRequestCode = "C1"
        For Each f As String In {"UserDefineGroupMasterMF.xml", "UserDefineGroupDetailsMF.xml"}
            IO.File.Delete(Application.StartupPath & "\" & f)
        Next
        Dim gh As Type = GetType(Module1).Assembly.GetType("Mutual_Fund.GroupHandler")
        gh.GetMethod("AddGroup").Invoke(Nothing, {"G1", "", "V"})
        gh.GetMethod("AddGroup").Invoke(Nothing, {"G2", "", "P"})
        gh.GetMethod("AddScheme").Invoke(Nothing, {"101,N", "G1"})
        gh.GetMethod("AddScheme").Invoke(Nothing, {"202,B", "G1"})
        Module1.MyXMLHandler.WriteInUserDefineGroupDetails(Module1.g_DSUserDefineDetailMF)

        Dim xml As New XMLHandler
        Dim groups = xml.ReadFromUserDefineGroupMaster().Tables(0).Select("ClientCode='C1'")
        Assert.Equal({"G1", "G2"}, groups.Select(Function(r) r("GroupName").ToString()))
        Assert.Equal({"V", "P"}, groups.Select(Function(r) r("Scope").ToString()))
        Assert.Equal(2, xml.ReadFromUserDefineGroupDetails().Tables(0).Select("GroupName='G1' AND ClientCode='C1'").Length)
    End Sub

    ' A fresh purchase below the scheme's minimum, or with no amount, is refused; a good one passes.
    <Theory>
    <InlineData(0, False)>
    <InlineData(4999, False)>
    <InlineData(5000, True)>
    Public Sub OrderFormChecksTheAmount(ByVal amount As Decimal, ByVal valid As Boolean)
        LoadSchemeMaster()
        Dim frm As New frmOrderMF
        frm.OrderType = Module1.OrderBuySell.BUY
        Dim msg As String = ""
        Assert.Equal(valid, frm.IsValidOrder(0, "HDFCTOP", 101, "NSE", 0D, amount, "Fresh", "0", msg))
        Assert.Equal(valid, msg = "")
    End Sub

    <Fact>
    Public Sub ReportFillsHoldingsFromTheMFWebReply()
        LoadSchemeMaster()
        Dim t As New DataTable
        For Each c As String In {"NSESchemeCode", "BSESchemeCode", "NSESymbol", "BSESymbol", "NSESeries", "BSESeries", "schemename", "units", "currentnav", "currentvalue", "ISIN"}
            t.Columns.Add(c, If(c.EndsWith("Code"), GetType(Integer), If(c.StartsWith("u") OrElse c.StartsWith("current"), GetType(Double), GetType(String))))
        Next
        t.Rows.Add(101, 202, "HDFCTOP", "HDFCT", "GR", "G", "Top 100 Fund", 12.5, 80, 1000, "INF179K01BB8")
        Dim ds As New DataSet
        ds.Tables.Add(t)
        ' the reply travels as a compressed DataSet
        Dim bytes As Byte() = DSCompression.DataSetCodec.CompressDataSet(ds)
        Dim reply As DataSet = DSCompression.DataSetCodec.DecompressDataSet(bytes, bytes.Length)

        Dim rpt As New frmMFReport
        rpt.Show()
        rpt.HoldingReport(reply.Tables(0).Select())
        Dim row As DataGridViewRow = rpt.grHoldings.Rows(0)
        Assert.Equal(1, rpt.grHoldings.Rows.Count)
        Assert.Equal(101L, row.Cells("NSE Code").Value)
        Assert.Equal("Top 100 Fund", row.Cells("Scheme Name").Value)
        Assert.Equal("12.5000", row.Cells("Units").Value)
        Assert.Equal("NSE", row.Cells("Exchange").Value)
        rpt.Dispose()
    End Sub

End Class
