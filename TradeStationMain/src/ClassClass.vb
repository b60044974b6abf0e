''' <summary>
''' Carries a forgotten-password change: the email, new password and one-time code, plus the
''' sender's public IP, MAC address and machine ID. All fields are plain strings left Nothing until
''' set.
''' </summary>
Public Class Forgot_ChangePasswordRequest
    Public EmailID As String
    Public NewPassword As String
    Public OTP As String
    Public PublicIP As String
    Public MACAddress As String
    Public MachineID As String

End Class
Public Class Forgot_ChangePasswordRes
    ''' <summary>
    ''' Status starts at -1 and Message at an empty string, so a response that is never filled in
    ''' still reads as -1 with no text rather than 0 and Nothing.
    ''' </summary>
    Public Status As Integer = -1
    Public Message As String = ""

End Class
Public Class ForgotPassword_Res
    ''' <summary>
    ''' Unlike Forgot_ChangePasswordRes, these fields have no initializers, so an unset response
    ''' reports Status 0 and a Message of Nothing.
    ''' </summary>
    Public Status As Integer
    Public Message As String
End Class
Public Class GuestLoginInfoNewByEmail
    Public MobileNumber As String
    Public EmailAddress As String
End Class

Public Class GuestLoginAuthbyEmail
    Public EmailAddress As String
    Public Token As String
End Class

''' <summary>
''' Each instance is stored per ClientCode and GroupName, and being Serializable it carries its Font
''' and Color values with it. Color fields without an initializer start as Color.Empty.
''' </summary>
<Serializable()> Public Class CMWGridSetting
    Public ClientCode As String
    Public GroupName As String
    Public ColumnName As String
    Public ColHeader As Boolean
    Public RowHeader As Boolean
    Public ColLine As Boolean
    Public RowLine As Boolean
    Public RowSelect As Boolean
    Public RowResize As Boolean
    Public ColumnResize As Boolean
    Public HeaderFont As System.Drawing.Font
    Public GridFont As System.Drawing.Font
    Public HeaderBColor As System.Drawing.Color
    Public HeaderFColor As System.Drawing.Color
    Public GridBColor As System.Drawing.Color
    ''' <summary>
    ''' Only the alternate row color has a default, Black, while the other grid colors start as
    ''' Color.Empty.
    ''' </summary>
    Public GridAlterColor As System.Drawing.Color = System.Drawing.Color.Black
    Public GridFcolor As System.Drawing.Color
    Public Col As String
    Public ColWidth As String

End Class

<Serializable()> Public Class OrdReportColorSetting
    ''' <summary>
    ''' Both arrays start empty rather than Nothing, so code can read their lengths or loop over
    ''' them before anything is assigned.
    ''' </summary>
    Public RowStatus() As String = {}
    Public RowColor() As System.Drawing.Color = {}
End Class

''' <summary>
''' Pairs the text shown for an expiry with an Int64 value. Both are set together through the
''' constructor or changed separately through the properties.
''' </summary>
Public Class ExpiryData
    Private _ExpiryDisplay As String
    Public Property ExpiryDisplay() As String
        Get
            Return _ExpiryDisplay
        End Get
        Set(ByVal Value As String)
            _ExpiryDisplay = Value
        End Set
    End Property

    Private _ExpiryValue As Int64
    Public Property ExpiryValue() As Int64
        Get
            Return _ExpiryValue
        End Get
        Set(ByVal Value As Int64)
            _ExpiryValue = Value
        End Set
    End Property

    Public Sub New(ByVal p_ExpiryData As String, ByVal p_ExpiryValue As Int64)
        _ExpiryDisplay = p_ExpiryData
        _ExpiryValue = p_ExpiryValue
    End Sub

    ''' <summary>
    ''' Returns the display text, so any control that shows the object through ToString lists the
    ''' readable expiry instead of the type name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ExpiryDisplay
    End Function
End Class
<Serializable()> Public Class ReportWinSetting
    Public ClientCode As String
    Public ReportWin As ReportWinType
    Public ColumnName As String
    Public ColumnValues As String
End Class

<Serializable()> Public Class OtherGridSetting
    Public ClientCode As String
    Public FormName As MarketAnalysisFormName
    Public columnName As String
    Public ColumnValues As String
End Class


<Serializable()> Public Class SaveAllOtherWindow
    Public ClientCode As String
    ''' <summary>
    ''' The list is created along with the object, so it is never Nothing unless reassigned, and it
    ''' accepts items of any type.
    ''' </summary>
    Public ArrLitOfWindow As New ArrayList
End Class

<Serializable()> Public Class OpenMWWindowSetting
    Public ClientCode As String
    Public GroupName As String
    Public Left As Long
    Public Top As Long
    Public Height As Long
    Public Width As Long

End Class

''' <summary>
''' Bundles the two general setting objects under one client code. Both references stay Nothing
''' until assigned.
''' </summary>
<Serializable()> Public Class SaveGeneralSetting
    Public ClientCode As String
    Public GenPublicsetting As GeneralPublicSetting
    Public GenMWSetting As GeneralMarketWatchSetting
End Class

<Serializable()> Public Class GeneralPublicSetting
    Public WindowType As OrderWindowType = OrderWindowType.GlobalOrder
    Public UpPriceColor As System.Drawing.Color
    Public DownPriceColor As System.Drawing.Color
    Public MsgFlag As Boolean = False
    Public ListOfConfirmationMess As New ArrayList
    Public ReportType As ReportWindowType = ReportWindowType.TT5
    Public BulkUploadTime As Integer = 300
    ''' <summary>
    ''' Declared without an As clause, so this field is typed Object. Each new settings object
    ''' builds its own Arial 9-point bold Font here; the same holds for OrdReportFont and
    ''' MessageWinFont.
    ''' </summary>
    Public IndiceFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
    Public OrdRepColorSetting As New OrdReportColorSetting
    Public OrdReportFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
    Public MessageWinFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
    Public OrdReqColorSetting As Boolean = True
    Public NotDisplayOtherConfirmation As Boolean = False
    Public DisPreviousClient As Boolean = False
    Public FormatedColumnOfReport As Boolean = False
    Public MarketDepthOnTop As Boolean = False
    Public CombineSnapWindowOnTop As Boolean = True
    Public IntraDayChartOnTop As Boolean = False
    Public PreIntraChartOnTop As Boolean = False
    Public HistoryChartOnTop As Boolean = False
    Public SoundOnTradeConfirmation As Boolean = False
    Public BellOnMarketStatusChange As Boolean = False
    Public OpenMDAndChartOnEnter As Boolean = True

End Class

<Serializable()> Public Class GeneralMarketWatchSetting
    Public ColumnName As String
    Public HeaderFont As System.Drawing.Font
    Public HeaderBColor As System.Drawing.Color
    Public HeaderFColor As System.Drawing.Color
    Public GridFont As System.Drawing.Font
    Public GridBColor As System.Drawing.Color
    Public GridAlterColor As System.Drawing.Color = System.Drawing.Color.Black
    Public GridFcolor As System.Drawing.Color
    Public ColVisible As String
    Public ColWidth As String
    ''' <summary>
    ''' Chart and market depth windows default to opening on DoubleClick, while the combined snap
    ''' window defaults to AltClick.
    ''' </summary>
    Public OptionForChartOpen As OpenWindowOption = OpenWindowOption.DoubleClick
    Public OptionForMarketDepthOpen As OpenWindowOption = OpenWindowOption.DoubleClick
    Public CombinedSnapWindow As OpenWindowOption = OpenWindowOption.AltClick
    Public SelectedRowColor As System.Drawing.Color = System.Drawing.Color.Blue

End Class

Public Class MCX_Market_Status
    ''' <summary>
    ''' Every market state flag starts False, so a fresh instance reports no market as active until
    ''' one is set.
    ''' </summary>
    Public NormalMarket As Boolean = False
    Public SpecialMarket As Boolean = False
    Public PostCloseMarket As Boolean = False
    Public AuctionBuyInMarket As Boolean = False
    Public AuctionSellInMarket As Boolean = False
    Public TradingBuyInMarket As Boolean = False
    Public TradingSellInMarket As Boolean = False
End Class

Public Class NCDEX_Market_Status
    Public NormalMarket As Boolean = False
    Public SpecialMarket As Boolean = False
End Class

<Serializable()> Public Class MWPublicSetting
    Public ClientCode As String
    ''' <summary>
    ''' Col has no As clause, so it is typed Object and can hold any value.
    ''' </summary>
    Public Col
End Class
''' <summary>
''' Holds one snapshot of an index: its ID, its value and closing value, counts of up and down
''' moves, change figures and the time of the reading.
''' </summary>
Public Class IndicesData
    Public ClosingIndex As Double
    Public IndicesID As Integer
    Public IndexValue As Double
    Public NoOfDownMove As Long
    Public NoOfUpMove As Long
    Public tTime As Date
    Public Change As Double
    Public PChange As Double

End Class
