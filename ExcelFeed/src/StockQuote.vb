' Serves live quote fields to Excel worksheet cells as a COM real-time data server. Each cell
' passes a token that is used as its key. A half-second timer polls the remote client. Each
' pipe-separated batch the client raises is split into records and rounded, then stored in a
' shared collection as fifteen entries per instrument, one per field suffix. Excel is then told
' that new values are waiting and pulls the subscribed entries through RefreshData. ServerStart
' must run before ConnectData because it creates the timer that ConnectData starts, and collection
' access is locked because timer events arrive on another thread.
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32
Imports System.Data.SqlClient

''' <summary>
''' Excel locates the server through this ProgId, which a cell's RTD formula names as its server
''' argument.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True), System.Runtime.InteropServices.ProgId("evrera"), System.Runtime.InteropServices.Guid("EBD9B4A9-3E17-45F0-A1C9-E134043923D3")> _
Public Class StockQuote
    Implements Microsoft.Office.Interop.Excel.IRtdServer 'EXCEL XLL RTD Interface

#Region " Module Level Variable Declarations "

    ''' <summary>
    ''' Shared by every instance and maps each key to its data entry; Visual Basic Collection keys
    ''' match regardless of case, so ConnectData's upper-cased "ABCLO" finds the feed's "ABCLo".
    ''' </summary>
    Private Shared m_colRTDData As New Collection
    ''' <summary>
    ''' Counts ConnectData calls minus DisconnectData calls across all instances; as a Short it
    ''' cannot pass 32767.
    ''' </summary>
    Private Shared m_ConnectionCount As Short
    Private Shared m_StopUpdate As Boolean
    ''' <summary>
    ''' Excel's callback, kept so UpdateFeed can signal new data; ServerTerminate clears it.
    ''' </summary>
    Private m_xlRTDUpdate As Microsoft.Office.Interop.Excel.IRTDUpdateEvent
    ''' <summary>
    ''' Created in ServerStart and started by the first ConnectData; each tick polls the remote
    ''' client.
    ''' </summary>
    Private WithEvents m_tmrTimer As System.Timers.Timer

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised with the stack trace and full exception text when DisconnectData, Heartbeat or
    ''' ServerTerminate fail.
    ''' </summary>
    Public Event OnError(ByVal StackTrace As String, ByVal ErrMsg As String)
    Public Event StartUpdate()

#End Region

#Region " XLL RTD Events "

    'This property gets called automatically when a value within a 
    'spreadsheet cell requires updating, the value that this property 
    'returns gets dropped automatically into the spreadsheet's cell
    'each time this property is called and returns to the client.
    'YOU DO NOT NEED TO CALL THE PROPERTY YOURSELF, IT IS CALLED 
    'AUTOMATICALLY BY EXCEL 

    Private WithEvents m_RemoteClient As New RemoteClient

    ''' <summary>
    ''' Strings(0) is the token the cell passed. An existing entry is handed this topic; otherwise a
    ''' new entry with value 0 is added, which the cell shows until the feed writes that key.
    ''' GetNewValues tells Excel to use the returned value.
    ''' </summary>
    Public Function ConnectData(ByVal TopicID As Integer, ByRef Strings As System.Array, ByRef GetNewValues As Boolean) As Object _
            Implements Microsoft.Office.Interop.Excel.IRtdServer.ConnectData
        Dim strToken As String
        Dim objRtdData As BELDAVEXData
        If m_tmrTimer.Enabled = False Then
            m_tmrTimer.Start()
        End If

        ' Incremented outside the Try, so every call is counted even when the lookup below fails.
        m_ConnectionCount = m_ConnectionCount + 1
        m_StopUpdate = False
        GetNewValues = True

        Try
            strToken = UCase(Strings(0))
            Try
                SyncLock m_colRTDData
                    If (m_colRTDData.Contains(strToken)) Then
                        objRtdData = CType(m_colRTDData(strToken), BELDAVEXData)
                        ' -1 marks an entry the feed created before any cell asked for it; a cell
                        ' entered again gets a new topic, so the latest subscriber takes the entry.
                        objRtdData.TopicID = TopicID
                    Else
                        objRtdData = New BELDAVEXData(strToken, 0, TopicID)
                        m_colRTDData.Add(objRtdData, strToken)
                    End If
                End SyncLock
            Catch ex As Exception
                ' Failures while reading or adding the entry show this text in the cell; failures
                ' outside the lock, such as an empty Strings array, show the outer text.
                Return "ERROR IN QUOTE1"
            End Try
            Return objRtdData.Value
        Catch ex As Exception
            Return "ERROR IN QUOTE"
        End Try
    End Function


    ''' <summary>
    ''' The entry stays in the collection with topic -1, so RefreshData skips it while the feed
    ''' keeps updating its value for a later ConnectData.
    ''' </summary>
    Public Sub DisconnectData(ByVal TopicID As Integer) Implements Microsoft.Office.Interop.Excel.IRtdServer.DisconnectData
        Try
            ' Only this topic's entry is released; the feed stops once the last topic has gone.
            SyncLock m_colRTDData
                For Each objRtdData As BELDAVEXData In m_colRTDData
                    If objRtdData.TopicID = TopicID Then objRtdData.TopicID = -1
                Next
            End SyncLock
            ' Tested before the decrement below, so the remote server is stopped while the last
            ' counted topic is still being released.
            If m_ConnectionCount <= 1 Then m_RemoteClient.StopServer()

            If m_colRTDData.Count = 0 And m_tmrTimer.Enabled Then
                m_tmrTimer.Stop()
                m_RemoteClient = Nothing
            End If
            ' After the decrement, any remaining connection sets the shared flag, which the shown
            ' code only exposes through StopUpdate.
            m_ConnectionCount = m_ConnectionCount - 1
            If m_ConnectionCount >= 1 Then
                m_StopUpdate = True
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Excel calls this periodically; a return of 1 tells it the server is still alive.
    ''' </summary>
    Public Function Heartbeat() As Integer Implements Microsoft.Office.Interop.Excel.IRtdServer.Heartbeat
        Try
            Heartbeat = 1
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Sizes a two-row array for every entry, with row 0 for topic IDs and row 1 for values. Excel
    ''' reads only the first TopicCount columns. For example, ABCL (topic 3), ABCO (-1) and ABCH
    ''' (topic 5) give columns (3, L value) and (5, H value), with TopicCount 2.
    ''' </summary>
    Public Function RefreshData(ByRef TopicCount As Integer) As System.Array Implements Microsoft.Office.Interop.Excel.IRtdServer.RefreshData

        Dim intCount As Integer
        Dim jdx As Integer
        SyncLock m_colRTDData
            Dim varOutput(1, m_colRTDData.Count - 1) As Object
            Dim objRTDData As BELDAVEXData

            Try

                For jdx = 1 To m_colRTDData.Count
                    objRTDData = CType(m_colRTDData.Item(jdx), BELDAVEXData)
                    ' Subscribed entries fill the columns from the first, one per counted topic.
                    If Not (objRTDData.TopicID = -1) Then
                        varOutput(0, intCount) = objRTDData.TopicID
                        varOutput(1, intCount) = objRTDData.Value
                        intCount = intCount + 1
                    Else
                    End If
                Next

                TopicCount = intCount

            Catch ex As Exception
            End Try

            Return varOutput
        End SyncLock
    End Function


    ''' <summary>
    ''' Called by Excel before any ConnectData; it returns 1 even when setup throws, because the
    ''' error is swallowed.
    ''' </summary>
    Public Function ServerStart(ByVal CallbackObject As Microsoft.Office.Interop.Excel.IRTDUpdateEvent) As Integer Implements Microsoft.Office.Interop.Excel.IRtdServer.ServerStart
        Try
            m_xlRTDUpdate = CallbackObject
            ' 500 milliseconds with AutoReset, so once started the remote client is polled twice a
            ' second.
            m_tmrTimer = New System.Timers.Timer(500)
            m_tmrTimer.AutoReset = True
            m_RemoteClient.Init()

        Catch ex As Exception

        End Try
        ServerStart = 1
    End Function


    Public Sub ServerTerminate() Implements Microsoft.Office.Interop.Excel.IRtdServer.ServerTerminate
        Try
            m_xlRTDUpdate = Nothing
            If m_tmrTimer.Enabled = True Then
                m_tmrTimer.Stop()
                m_RemoteClient = Nothing
            End If
            m_tmrTimer = Nothing
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reads and writes the flag shared by all instances.
    ''' </summary>
    Property StopUpdate() As Boolean
        Get
            Return m_StopUpdate
        End Get
        Set(ByVal value As Boolean)
            m_StopUpdate = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Rounds one parsed record's prices and derives the change from the previous close. It stores
    ''' each field under the token plus a suffix, then notifies Excel. For last 101.256 and close
    ''' 100 on exchange N with type U, four places give change 1.256 and "1.256%"; otherwise two
    ''' places give 1.26 and "1.26%".
    ''' </summary>
    Sub UpdateFeed(ByVal p_strToken As String, ByVal p_LastRate As Double, ByVal p_OpenLast As Double, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastQty As Long, ByVal TotalQty As Long, ByVal Heigh As Double, ByVal Low As Double, ByVal Pclose As Double, ByVal AvgRate As Double, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal LastTime As String)

        Dim Change As Double, ChangePer As String
        Dim RoundTo As Integer
        Try
            RoundTo = 2
            ' Computed from the unrounded inputs and only rounded afterwards.
            Change = p_LastRate - Pclose
            If (Exch = "B" Or Exch = "N") And (ExchType = "U") Then
                RoundTo = 4
            End If

            ' If rounding throws, the values not yet rounded are stored as received and ChangePer
            ' stays Nothing.
            Try
                p_LastRate = Math.Round(p_LastRate, RoundTo, MidpointRounding.AwayFromZero)
                p_OpenLast = Math.Round(p_OpenLast, RoundTo, MidpointRounding.AwayFromZero)
                Heigh = Math.Round(Heigh, RoundTo, MidpointRounding.AwayFromZero)
                Low = Math.Round(Low, RoundTo, MidpointRounding.AwayFromZero)
                Pclose = Math.Round(Pclose, RoundTo, MidpointRounding.AwayFromZero)
                OffRate = Math.Round(OffRate, RoundTo, MidpointRounding.AwayFromZero)
                BidRate = Math.Round(BidRate, RoundTo, MidpointRounding.AwayFromZero)
                AvgRate = Math.Round(AvgRate, RoundTo, MidpointRounding.AwayFromZero)
                Change = Math.Round(Change, RoundTo, MidpointRounding.AwayFromZero)
                ' Uses the already-rounded Change and Pclose; a zero close divides in floating
                ' point, so no exception is raised here.
                ChangePer = Convert.ToString(Math.Round(((Change / Pclose) * 100), RoundTo, MidpointRounding.AwayFromZero)) & "%"
            Catch ex As Exception
            End Try

            ' UpdateCollectionModule's String parameter turns each value into text. The suffix
            ' forms the key a cell asks for, so token ABC gives ABCL for the last rate.
            UpdateCollectionModule(p_strToken & "L", p_LastRate)
            UpdateCollectionModule(p_strToken & "O", p_OpenLast)
            UpdateCollectionModule(p_strToken & "LQ", LastQty)
            UpdateCollectionModule(p_strToken & "TQ", TotalQty)
            UpdateCollectionModule(p_strToken & "H", Heigh)
            UpdateCollectionModule(p_strToken & "Lo", Low)
            UpdateCollectionModule(p_strToken & "Pc", Pclose)
            UpdateCollectionModule(p_strToken & "Av", AvgRate)
            UpdateCollectionModule(p_strToken & "Bq", BidQty)
            UpdateCollectionModule(p_strToken & "BR", BidRate)
            UpdateCollectionModule(p_strToken & "OQ", OffQty)
            UpdateCollectionModule(p_strToken & "OR", OffRate)
            UpdateCollectionModule(p_strToken & "LT", LastTime)
            UpdateCollectionModule(p_strToken & "Cha", Change)
            UpdateCollectionModule(p_strToken & "PRC", ChangePer)

            ' UpdateNotify makes Excel call RefreshData; without the callback a message box is
            ' shown instead.
            If Not (m_xlRTDUpdate Is Nothing) Then
                m_xlRTDUpdate.UpdateNotify()
            Else
                MsgBox("UpdateFeed Unable UpdateNotify")
            End If

        Catch ex As Exception
            MsgBox("UpdateFeed :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the entry for a key, or adds it with topic -1 so RefreshData skips it until a cell
    ''' subscribes; all errors are swallowed.
    ''' </summary>
    Private Sub UpdateCollectionModule(ByVal p_strToken As String, ByVal Value As String)
        Try
            Dim objRtdData As BELDAVEXData
            Try
                SyncLock m_colRTDData
                    If (m_colRTDData.Contains(p_strToken)) Then
                        objRtdData = CType(m_colRTDData(p_strToken), BELDAVEXData)
                        objRtdData.Update(Value)
                    Else
                        objRtdData = New BELDAVEXData(p_strToken, Value, -1)
                        m_colRTDData.Add(objRtdData, p_strToken)
                    End If
                End SyncLock
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every tick; errors from the remote client are ignored so the timer keeps running.
    ''' </summary>
    Private Sub m_tmrTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_tmrTimer.Elapsed
        Try
            m_RemoteClient.CallUpdateData()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Expects text split by "|" whose first segment is skipped. Each later segment holds sixteen
    ''' comma-separated fields in UpdateFeed's parameter order, converted implicitly, with a Char
    ''' taking the first character. A segment with fewer fields throws, and because the catch is
    ''' outside the loop, the rest of the batch is dropped.
    ''' </summary>
    Private Sub m_RemoteClient_UpdateReceivedData(ByVal p_Collection As String) Handles m_RemoteClient.UpdateReceivedData
        Try
            If Not p_Collection Is Nothing Then
                Dim v_Array() As String
                v_Array = p_Collection.Split("|")
                Dim v_UpperBound As Integer = v_Array.GetUpperBound(0)
                For v_LoopCounter As Integer = 1 To v_UpperBound
                    Dim V_Str As String = v_Array(v_LoopCounter)
                    UpdateFeed(V_Str.Split(",")(0), V_Str.Split(",")(1), V_Str.Split(",")(2), V_Str.Split(",")(3), V_Str.Split(",")(4), V_Str.Split(",")(5), V_Str.Split(",")(6), V_Str.Split(",")(7), V_Str.Split(",")(8), V_Str.Split(",")(9), V_Str.Split(",")(10), V_Str.Split(",")(11), V_Str.Split(",")(12), V_Str.Split(",")(13), V_Str.Split(",")(14), V_Str.Split(",")(15))
                    V_Str = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub


End Class
