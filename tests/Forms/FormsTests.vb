' Every form of TradeStationMain.exe can be created: the resources its designer reads ship with it.
' (Not disposed: disposing the login window before a login ends the program.)
Public Class FormsTests

    <Fact>
    Public Sub EveryFormCanBeCreated()
        Dim failed As New List(Of String)
        For Each t As Type In GetType(TradeStationMain.MainMDI).Assembly.GetTypes()
            If t.IsAbstract OrElse Not GetType(Form).IsAssignableFrom(t) Then Continue For
            TradeStationMain.Module1.g_ErrorLog25.Clear()
            Try
                Activator.CreateInstance(t, True)
                ' A designer that catches its own error logs it instead.
                If TradeStationMain.Module1.g_ErrorLog25.Count > 0 Then failed.Add(t.Name & ": " & CStr(TradeStationMain.Module1.g_ErrorLog25(0)))
            Catch ex As Exception
                failed.Add(t.Name & ": " & If(ex.InnerException, ex).GetType.Name & " " & If(ex.InnerException, ex).Message)
            End Try
        Next
        Assert.True(failed.Count = 0, String.Join(vbLf, failed))
    End Sub
End Class
