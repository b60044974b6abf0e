' The form class keeps three shared chart lists, exposes simple properties over m_ fields, and
' offers two public routines. ClearChart empties the trend line, intraday and EOD arrays, then
' gives each picture box a fresh blank bitmap, drawing a baseline and the first EOD date on the
' time strip. OpenChartEOD stores the token, symbol and chart type before handing the data string
' to LoadDataEOD.
#Region " Declaration "
Imports TradeArrowSDK
Imports System.Data.SqlClient
Imports System.Convert
Imports System.Drawing
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so every frmChart instance reads and writes the same three lists.
    ''' </summary>
    Public Shared ActiveChartList As New ArrayList()
    Public Shared ActiveHisChartList As New ArrayList()
    Public Shared ActivePreChartList As New ArrayList()

#Region " Properties "
    Public Property PreviousDayValue() As Integer
        Get
            Return m_PreviousDay
        End Get
        Set(ByVal Value As Integer)
            m_PreviousDay = Value
        End Set
    End Property
    Dim WithEvents objDateCri As TrendLines
    Public Property MeLeft() As Integer
        Get
            Return m_iLeft
        End Get
        Set(ByVal Value As Integer)
            m_iLeft = Value
        End Set
    End Property
    Public Property MeTop() As Integer
        Get
            Return m_iTop
        End Get
        Set(ByVal Value As Integer)
            m_iTop = Value
        End Set
    End Property
    Public Property DontReDraw() As Boolean
        Get
            Return m_DontReDraw
        End Get
        Set(ByVal Value As Boolean)
            m_DontReDraw = Value
        End Set
    End Property

#End Region

#Region " Private Functions"
#End Region
#Region " Public Functions "
    ''' <summary>
    ''' Each picture box is redrawn inside its own Try, so a failure on one, such as a zero-sized
    ''' bitmap, still lets the others and the UpdateChart reset run.
    ''' </summary>
    Public Sub ClearChart()
        Try
            m_bStopProcess = False
            ' ReDim to (0) leaves one element at index 0 rather than an empty array, which is what
            ' lets EODList(0) be read when the time strip is drawn.
            ReDim Trendlines(0)
            ReDim IntradayList(0)
            ReDim EODList(0)

            Try

                ' The Graphics is created and disposed without drawing, so the new image stays
                ' blank.
                Dim i As New Bitmap(picChart.DisplayRectangle.Width, picChart.DisplayRectangle.Height)
                Dim g As Graphics = Graphics.FromImage(i)
                g.Dispose()
                ' The old image is taken before the swap and disposed only after the new one is
                ' assigned, so the box never holds a disposed image.
                Dim oldImage As Image = picChart.Image
                picChart.Image = i
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception

            End Try
            Try

                Dim i As New Bitmap(picTime.DisplayRectangle.Width, picTime.DisplayRectangle.Height)
                Using g As Graphics = Graphics.FromImage(i)
                g.DrawLine(cLines, 0, 1, picTime.Width, 1)
                g.DrawString(EODList(0).mDate, chartFont, cTextColor, 0, 5)
                End Using
                Dim oldImage As Image = picTime.Image
                picTime.Image = i
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception

            End Try


            Try
                Dim i As New Bitmap(picVolume.DisplayRectangle.Width, picVolume.DisplayRectangle.Height)
                Dim g As Graphics = Graphics.FromImage(i)
                g.Dispose()
                Dim oldImage As Image = picVolume.Image
                picVolume.Image = i
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception

            End Try

            Try
                ' A Bitmap with zero height throws, so a collapsed study pane is given height 2
                ' before its bitmap is built.
                If picStudy.Height = 0 Then
                    picStudy.Height = 2
                End If
                Dim i As New Bitmap(picStudy.DisplayRectangle.Width, picStudy.DisplayRectangle.Height)
                Dim g As Graphics = Graphics.FromImage(i)
                g.Dispose()
                Dim oldImage As Image = picStudy.Image
                picStudy.Image = i
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception

            End Try
            UpdateChart = False
        Catch ex As Exception
            ErrorLog(Me.Name, "ClearChart", ex.ToString)
        End Try

    End Sub
    Public Sub OpenChartEOD(ByVal tScripToken As Long, ByVal mSymbol As String, ByVal Data As String)
        Try
            ScripToken = tScripToken
            ChartType = 0
            ' Trim drops leading and trailing spaces, so " ABC " is stored as "ABC".
            Symbol = Trim(mSymbol)
            LoadDataEOD(Data)

        Catch ex As Exception
            ErrorLog(Me.Name, "OpenChartEOD", ex.ToString)
        End Try
    End Sub

#End Region

End Class
#End Region
