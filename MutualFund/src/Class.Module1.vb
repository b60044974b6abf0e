' The per-client setting classes that MF's Module1, GroupHandler, modWindows and frmMarketWatch
' save with BinaryFormatter; twins of the host terminals' own setting classes.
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
    Public HeaderFont As Font
    Public GridFont As Font
    Public HeaderBColor As Color
    Public HeaderFColor As Color
    Public GridBColor As Color
    ''' <summary>
    ''' GridAlterColor starts as Color.Black, while the other Color fields start as the empty Color
    ''' until they are set.
    ''' </summary>
    Public GridAlterColor As Color = Color.Black
    Public GridFcolor As Color
    Public Col As String
    Public ColWidth As String
End Class
<Serializable()> Public Class OrdReportColorSetting
    ''' <summary>
    ''' Both arrays start empty rather than Nothing, so a new setting can be looped over or read for
    ''' its Length without a null check.
    ''' </summary>
    Public RowStatus() As String = New String() {}
    Public RowColor() As Color = New Color() {}
End Class
<Serializable()> Public Class ReportWinSetting
    Public ClientCode As String
    Public ReportWin As ReportWinType
    Public ColumnName As String
    Public ColumnValues As String
End Class
<Serializable()> Public Class SaveAllOtherWindow
    Public ClientCode As String
    ''' <summary>
    ''' The list is created with the object, so a new SaveAllOtherWindow saved before anything is
    ''' added writes an empty list, not Nothing.
    ''' </summary>
    Public ArrLitOfWindow As New ArrayList
End Class

<Serializable()> Public Class SaveGeneralSetting
    Public ClientCode As String
    Public GenPublicsetting As GeneralPublicSetting
    Public GenMWSetting As GeneralMarketWatchSetting
End Class
<Serializable()> Public Class GeneralPublicSetting
    Public WindowType As OrderWindowType = OrderWindowType.Odin
    Public UpPriceColor As Color
    Public DownPriceColor As Color
    Public TerminalLockTime As Short
    Public MsgFlag As Boolean = False
    Public ListOfConfirmationMess As New ArrayList
    Public ReportType As ReportWindowType = ReportWindowType.TT5
    Public BulkUploadTime As Integer = 300
    ''' <summary>
    ''' This field has no As clause, so it is typed Object. It holds a 9-point bold Arial Font, and
    ''' readers get it back as Object. OrdReportFont and MessageWinFont below are declared the same
    ''' way.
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
    Public IntraDayChartOnTop As Boolean = False
    Public PreIntraChartOnTop As Boolean = False
    Public HistoryChartOnTop As Boolean = False
    Public SoundOnTradeConfirmation As Boolean = False
    Public BellOnMarketStatusChange As Boolean = False
End Class

<Serializable()> Public Class GeneralMarketWatchSetting
    Public ColumnName As String
    Public HeaderFont As Font
    Public HeaderBColor As Color
    Public HeaderFColor As Color
    Public GridFont As Font
    Public GridBColor As Color
    Public GridAlterColor As Color = Color.Black
    Public GridFcolor As Color
    Public ColVisible As String
    Public ColWidth As String
    Public OptionForChartOpen As OpenWindowOption = OpenWindowOption.DoubleClick
    Public OptionForMarketDepthOpen As OpenWindowOption = OpenWindowOption.DoubleClick
    Public SelectedRowColor As Color = Color.Blue
End Class
<Serializable()> Public Class OtherWindowPosition
    ''' <summary>
    ''' BinaryFormatter saves these private fields by name, not the properties. Renaming a field
    ''' changes the stored form, so files written before the rename no longer fill it. Renaming a
    ''' property such as ToeknNo does not change the stored form.
    ''' </summary>
    Private iTokenNo As Integer
    Private sFormName As String
    Private iHeight As Integer
    Private iWidth As Integer
    Private iTop As Integer
    Private iLeft As Integer
    Private iOther As Integer
    Private bShouldOpen As Boolean

    Public Property ToeknNo() As Integer
        Get
            Return iTokenNo
        End Get
        Set(ByVal Value As Integer)
            iTokenNo = Value
        End Set
    End Property
    Public Property FormName() As String
        Get
            Return sFormName
        End Get
        Set(ByVal Value As String)
            sFormName = Value
        End Set
    End Property
    Public Property Height() As Integer
        Get
            Return iHeight
        End Get
        Set(ByVal Value As Integer)
            iHeight = Value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Return iWidth
        End Get
        Set(ByVal Value As Integer)
            iWidth = Value
        End Set
    End Property
    Public Property Left() As Integer
        Get
            Return iLeft
        End Get
        Set(ByVal Value As Integer)
            iLeft = Value
        End Set
    End Property
    Public Property Top() As Integer
        Get
            Return iTop
        End Get
        Set(ByVal Value As Integer)
            iTop = Value
        End Set
    End Property
    Public Property Other() As Integer
        Get
            Return iOther
        End Get
        Set(ByVal Value As Integer)
            iOther = Value
        End Set
    End Property
    Public Property ShouldOpen() As Boolean
        Get
            Return bShouldOpen
        End Get
        Set(ByVal Value As Boolean)
            bShouldOpen = Value
        End Set
    End Property
End Class
''' <summary>
''' Every type this class holds, including CMWGridSetting, is marked Serializable. That is needed
''' for BinaryFormatter to write the whole object.
''' </summary>
<Serializable()> Public Class MarketWatchWindow
    Private sClientCode As String
    Private sWindowName As String
    Private sScripCode As String
    ''' <summary>
    ''' The window's Integer bounds widen into these Long fields without loss.
    ''' </summary>
    Private lLeft As Long
    Private lTop As Long
    Private lHeight As Long
    Private lWidth As Long
    Private objGridSetting As CMWGridSetting

    Public Property ClientCode() As String
        Get
            Return sClientCode
        End Get
        Set(ByVal value As String)
            sClientCode = value
        End Set
    End Property
    Public Property WindowName() As String
        Get
            Return sWindowName
        End Get
        Set(ByVal value As String)
            sWindowName = value
        End Set
    End Property
    ''' <summary>
    ''' This fills the object from an open market watch: the group name, the bounds, the grid
    ''' setting and the comma-joined scrip tokens. If a step throws, the error is logged and the
    ''' fields set before it keep their values.
    ''' </summary>
    Public Sub CreateMyObject(ByVal MarketWatch As frmMarketWatch)
        Try
            ' The client code comes from g_OrderRequestCode, not from the window being
            ' saved.
            Me.sClientCode = g_OrderRequestCode
            Me.sWindowName = MarketWatch.GroupName
            Me.lLeft = MarketWatch.Left
            Me.lTop = MarketWatch.Top
            Me.lHeight = MarketWatch.Height
            Me.lWidth = MarketWatch.Width
            ' The grid setting object is taken as GetMyGridSetting returns it and is saved inside
            ' this object.
            Me.objGridSetting = MarketWatch.GetMyGridSetting("")
            ' ScripCodes never throws out, so on its own failure this still completes with
            ' sScripCode set to "".
            sScripCode = ScripCodes(MarketWatch)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This walks the grid rows from 1 up, skipping row 0, and writes each row's Token value
    ''' followed by a comma. For example, rows with tokens 500325, Nothing and 532540 give
    ''' "500325,-1,532540,", which is then trimmed to "500325,-1,532540".
    ''' </summary>
    Private Function ScripCodes(ByVal MarketWatch As frmMarketWatch) As String
        Try
            Dim iCount As Short
            Dim sScrips As String = ""
            ' With a row count of 1 or less the loop never runs, and the result stays "".
            For iCount = 1 To MarketWatch.Grid.Rows.Count - 1
                Dim oTokenNo As Object = MarketWatch.Grid.Rows(iCount).Item("Token")
                ' A missing token is written as -1, so each row still takes its own place in the
                ' list.
                If oTokenNo Is Nothing Then
                    sScrips += -1 & ","
                Else
                    sScrips += MarketWatch.Grid.Rows(iCount).Item("Token") & ","
                End If
            Next
            ' Any non-empty result ends with a comma, so dropping the last character removes only
            ' that separator.
            If (sScrips.Length > 1) Then
                sScrips = sScrips.Substring(0, sScrips.Length - 1)
            End If
            Return sScrips
        Catch ex As Exception
            ' The error goes to the log, and "" is returned so that CreateMyObject can go on.
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try
    End Function
End Class
