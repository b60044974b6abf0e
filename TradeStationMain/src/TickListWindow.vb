' Turns a raw byte reply into tick rows and shows them in one reusable TickList form. TickListData
' cuts the buffer into fixed-size records, scales each price by m_NumDivider and passes the list
' to ShowTicks. ShowTicks moves to the MDI parent's UI thread if needed before filling the form.
Namespace Global.TSChart

    ''' <summary>
    ''' The tick list of one scrip opened from the market watch: shows the ticks of the scrip's
    ''' chart data (a MSG_HEADER2 then Tick_Data records) in the chart part's TickList window and
    ''' raises CloseWindow when that window is closed.
    ''' </summary>
    Public Class TickListWindow
        Public Event CloseWindow()

        Public m_ScripCode As Long
        Public m_ScripName As String = ""
        Public m_NumDivider As UInteger = 100
        Public m_MdiParent As Form
        Private WithEvents m_frmTickList As TickList

        Public Sub TickListData(ByVal BytesReq() As Byte)
            Try
                Dim stHeader As New TradeStationMain.Custom.MSG_HEADER2
                Dim stTick As New TradeStationMain.Custom.Tick_Data
                stHeader = Functions.MyFunc.BuildStru(BytesReq, stHeader.GetType)
                Dim iHeaderLen As Integer = Runtime.InteropServices.Marshal.SizeOf(stHeader)
                Dim iTickLen As Integer = Runtime.InteropServices.Marshal.SizeOf(stTick)
                Dim arrTicks As New ArrayList
                For iRec As Integer = 0 To stHeader.NoOfRecords - 1
                    ' A buffer shorter than NoOfRecords promises ends the loop early, so a header
                    ' claiming 5 records over bytes for only 3 yields 3 ticks.
                    If iHeaderLen + (iRec + 1) * iTickLen > BytesReq.Length Then Exit For
                    Dim bRec(iTickLen - 1) As Byte
                    Array.Copy(BytesReq, iHeaderLen + iRec * iTickLen, bRec, 0, iTickLen)
                    stTick = Functions.MyFunc.BuildStru(bRec, stTick.GetType)
                    Dim stData As New Module1.stTickData
                    stData.jDate = stTick.LastTime
                    ' With the default divider of 100, a LastRate of 12345 becomes an LTP of
                    ' 123.45.
                    stData.LTP = stTick.LastRate / m_NumDivider
                    stData.LTV = stTick.LastQty
                    ' Inserting at the front reverses the record order, so the last record
                    ' received is shown first.
                    arrTicks.Insert(0, stData)
                Next
                ShowTicks(arrTicks)
            Catch ex As Exception
                TradeStationMain.ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End Sub

        Private Sub ShowTicks(ByVal arrTicks As ArrayList)
            ' Without a parent this runs on the calling thread. With one, BeginInvoke reruns this
            ' method on the UI thread and does not wait for it.
            If m_MdiParent IsNot Nothing AndAlso m_MdiParent.InvokeRequired Then
                m_MdiParent.BeginInvoke(New Action(Of ArrayList)(AddressOf ShowTicks), arrTicks)
                Return
            End If
            ' A closed form is disposed, so a new one is built. Otherwise later data refreshes the
            ' same window.
            If m_frmTickList Is Nothing OrElse m_frmTickList.IsDisposed Then
                m_frmTickList = New TickList
                m_frmTickList.MdiParent = m_MdiParent
            End If
            m_frmTickList.Text = "Tick List : " & m_ScripName
            m_frmTickList.SchemeCode = m_ScripCode
            ' A divider above 100 selects four decimal places instead of two.
            m_frmTickList.SetData(arrTicks, IIf(m_NumDivider > 100, "#0.0000", "#0.00"))
            m_frmTickList.Show()
            m_frmTickList.Activate()
        End Sub

        Private Sub m_frmTickList_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles m_frmTickList.FormClosed
            RaiseEvent CloseWindow()
        End Sub

        Private Sub m_frmTickList_OnError(ByVal StackTrace As String, ByVal ErrMsg As String) Handles m_frmTickList.OnError
            TradeStationMain.ErrorLog(StackTrace, ErrMsg)
        End Sub
    End Class

End Namespace
