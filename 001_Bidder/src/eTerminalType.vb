''' <summary>
''' Kind of terminal the login reports in GlobalParam.iClientType. RM, sub-broker and broker
''' terminals bid for the client typed in the dashboard, the others for the logged-in client.
''' </summary>
Public Enum eTerminalType
    Client = 1
    Dealer = 2
    RM = 3
    SubBroker = 4
    Broker = 5
End Enum
