''' <summary>
''' A form that lists tick trades for one instrument, chosen by Exchange, ExchType and Scripcode,
''' which must be set before the form loads. On load it calls GetChartTokenTick, fetches the rows
''' with TickListRequest, wraps them in a HistoricalTickResponse and passes them to SetData, which
''' rebuilds the list view as time, rate and volume columns.
''' </summary>
Public Class Tickview
    ''' <summary>
    ''' Exchange defaults to "N" when the caller never sets it.
    ''' </summary>
    Private m_Exch As String = "N"
    Private m_ExchType As String
    Private m_Scripcode As Integer

    Public Property Exchange() As String
        Get
            Return m_Exch
        End Get
        Set(ByVal value As String)
            m_Exch = value
        End Set
    End Property
    Public Property ExchType() As String
        Get
            Return m_ExchType
        End Get
        Set(ByVal value As String)
            m_ExchType = value
        End Set
    End Property
    Public Property Scripcode() As Integer
        Get
            Return m_Scripcode
        End Get
        Set(ByVal value As Integer)
            m_Scripcode = value
        End Set
    End Property

    Public Sub SetData(ByRef p_Data As ArrayList, Optional ByVal NumberFormater As String = "#0.00")
        Try
            With Me.ListView1
                ' Clear removes the columns as well as the items, so each call rebuilds all three
                ' columns from scratch.
                .Clear()

                .Columns.Add("Time", 120, HorizontalAlignment.Left)
                .Columns.Add("Last Rate", 100, HorizontalAlignment.Right)
                .Columns.Add("Volume", 50, HorizontalAlignment.Right)

                Me.Width = 307

                Dim lvi As ListViewItem, lviSub(3) As String
                For Each o As Object In p_Data
                    ' Every element of p_Data must be a HistoricalTickResponse; any other type
                    ' throws, and the error is logged.
                    Dim ob As TradeStationMain.Custom.HistoricalTickResponse = o
                    For Each ob_item As Object() In ob.Candles
                        lvi = New ListViewItem((ob_item(0)).ToString)
                        ' Each candle row is read positionally: index 0 is the time, 1 the rate
                        ' and 3 the volume, and index 2 is skipped. Val then Format turn "123.4"
                        ' into "123.40" under the default format.
                        lvi.SubItems.Add(Format(Val(ob_item(1)), NumberFormater))
                        lvi.SubItems.Add(ob_item(3).ToString)

                        .Items.Add(lvi)
                    Next
                Next
                .Refresh()
            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Tickview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GetChartTokenTick()
            Dim selectedRow As Object()() = TickListRequest(m_Exch, m_ExchType, m_Scripcode)
            Dim p_Data As New ArrayList
            Dim hr As New Custom.HistoricalTickResponse
            ' The fetched rows are wrapped in a response object so that SetData's general
            ' ArrayList path can be reused.
            hr.Candles = selectedRow
            p_Data.Add(hr)
            Me.SetData(p_Data, "#0.00")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
