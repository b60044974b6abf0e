''' <summary>
''' Kind of terminal the login reports in GlobalParam.iClientType. Logins of type 4 or less are the
''' client's own (the dashboard hides its client-code boxes for them). Client and Dealer terminals
''' bid only for their mapped clients (CTCLClientList), as CheckClient asks of types 5 and 6; RM,
''' sub-broker and broker terminals bid for any client typed in the dashboard, which is then added
''' to the list (CheckClient's types 14, 15 and 16).
''' </summary>
Public Enum eTerminalType
    Client = 5
    Dealer = 6
    RM = 14
    SubBroker = 15
    Broker = 16
End Enum
