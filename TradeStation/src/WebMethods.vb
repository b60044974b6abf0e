''' <summary>
''' The launcher's calls to the broker's service (service.asmx): its connection and the version check of
''' the terminal's parts, through the terminal's own JalriMex proxy.
''' </summary>
Module WebMethods

    Private m_Service As TradeStationMain.JalriMex.Service

    Public Sub WebConnection()
        m_Service = New TradeStationMain.JalriMex.Service
        m_Service.Url = My.Settings.WebServiceURL & "service.asmx"
    End Sub

    Public Function CheckTradeLineDll(ByVal sDLLNames As String) As String
        Return m_Service.CheckDLLsVersionForManager(sDLLNames)
    End Function

End Module
