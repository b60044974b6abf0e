Public Class Probe
    <Fact>
    Public Sub Look()
        Assert.NotNull(World.Dir)
        Dim mw As MarketWatch = NewWatch()
        Console.WriteLine("TITLE " & mw.Text & " vis " & frmMDI.Visible & " rows " & Grid(mw).Rows.Count & " cols " & Grid(mw).Cols.Count)
        Console.WriteLine("ERR " & String.Join(vbLf, g_ErrorLog25.Cast(Of String)))
        Console.WriteLine("MASTER " & g_DSScripMaster.Tables(0).Rows.Count)
        For Each f As Form In Application.OpenForms
            Console.WriteLine("FORM " & f.Name & " " & f.Text)
        Next
    End Sub
End Class
