''' <summary>
''' A form that lists market ticks in ListView1 and can save that list to a CSV file. Each SetData
''' overload clears the list, rebuilds its columns and fills one row per record. UpdateTick and
''' UpdateTick1 then put live ticks at the top, which matches the order of the List overloads
''' because those fill from the last element to the first. Both update methods move themselves onto
''' the UI thread when called from another thread. Call SetData first, since it sets the columns
''' that UpdateTick1 checks. Methods with a Try block report failures only through OnError and never
''' throw to the caller.
''' </summary>
Public Class TickList
    ''' <summary>
    ''' Raised from each Catch block with the stack trace and the full exception text, so a caller
    ''' that ignores this event never learns that a load or update failed.
    ''' </summary>
    Public Event OnError(ByVal StackTrace As String, ByVal ErrMsg As String)

    ''' <summary>
    ''' The field behind SchemeCode; the property reads and writes this same value.
    ''' </summary>
    Public schmCode As Long


    Dim Data As List(Of stTickData)
    Dim DataGr As List(Of stGroupedData)

    Public Property SchemeCode() As Long
        Get
            Return schmCode
        End Get
        Set(ByVal value As Long)
            schmCode = value
        End Set
    End Property

    ''' <summary>
    ''' Every element must be an stTickData, or DirectCast throws and OnError is raised with only
    ''' the earlier rows shown; rows keep the ArrayList's order, and jDate is read as seconds from
    ''' 1980.
    ''' </summary>
    Public Sub SetData(ByRef p_Data As ArrayList, Optional ByVal NumberFormater As String = "#0.00")
        Try
            ' Clear removes the columns as well as the items, which is why all three columns are
            ' added again on every call.
            ListView1.Clear()
            ListView1.Columns.Add("Time", 120, HorizontalAlignment.Left)
            ListView1.Columns.Add("Last Rate", 100, HorizontalAlignment.Right)
            ListView1.Columns.Add("Volume", 50, HorizontalAlignment.Right)

            ' The three columns take 120 + 100 + 50 = 270 pixels of this width.
            Me.Width = 307
            Dim Lst As ListViewItem
            Dim i As Integer

            Dim vals(3) As String

            Dim sData As stTickData

            For i = 0 To (p_Data.Count - 1)
                vals = New String(3) {}
                sData = DirectCast(p_Data(i), stTickData)
                vals(0) = SecondsFrom1980ToDt(sData.jDate)
                vals(1) = Format(sData.LTP, NumberFormater)
                ' LTV becomes text through Visual Basic's implicit conversion, so no number format
                ' applies to volume.
                vals(2) = sData.LTV
                Lst = New ListViewItem(vals)
                ListView1.Items.Add(Lst)
            Next

            ListView1.Refresh()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub uUpdateTick(ByVal p_LastRate As Double, ByVal p_LastQty As Long, ByVal Dt As Date, ByVal NumberFormater As String)

    ''' <summary>
    ''' Dt is shown with the default date-to-string conversion, not the 1980-seconds or Julian
    ''' conversion that SetData uses, and the row goes in at index 0 so the newest tick stays on
    ''' top.
    ''' </summary>
    Public Sub UpdateTick(ByVal p_LastRate As Double, ByVal p_LastQty As Long, ByVal Dt As Date, Optional ByVal NumberFormater As String = "#0.00")
        Try
            Dim Lst As ListViewItem
            Dim vals(3) As String
            If Me.InvokeRequired Then
                Dim d As New uUpdateTick(AddressOf UpdateTick)
                ' Invoke runs this same method on the UI thread and waits for it; the format is
                ' passed explicitly because the delegate has no optional parameter.
                Me.Invoke(d, New Object() {p_LastRate, p_LastQty, Dt, NumberFormater})
            Else
                vals(0) = (Dt)
                vals(1) = Format(p_LastRate, NumberFormater)
                vals(2) = (p_LastQty)
                Lst = New ListViewItem(vals)
                ListView1.Items.Insert(0, Lst)
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub uUpdateTick1(ByVal p_LastRate As Double, ByVal p_LastQty As Long, ByVal Dt As Date, ByVal pclose As Double, ByVal high As Double, ByVal low As Double, ByVal NumberFormater As String)
    ''' <summary>
    ''' Fills six cells when the six-column grouped layout is showing, and otherwise builds the same
    ''' three-cell row as UpdateTick.
    ''' </summary>
    Public Sub UpdateTick1(ByVal p_LastRate As Double, ByVal p_LastQty As Long, ByVal Dt As Date, ByVal pclose As Double, ByVal high As Double, ByVal low As Double, Optional ByVal NumberFormater As String = "#0.00")
        Try
            Dim Lst As ListViewItem
            Dim vals(5) As String
            If Me.InvokeRequired Then
                Dim d As New uUpdateTick1(AddressOf UpdateTick1)
                Me.Invoke(d, New Object() {p_LastRate, p_LastQty, Dt, pclose, high, low, NumberFormater})
            Else
                ' Only the grouped SetData overload with IsGroupData True creates six columns.
                If ListView1.Columns.Count = 6 Then
                    vals(0) = (Dt)
                    vals(1) = Format(p_LastRate, NumberFormater)
                    vals(2) = Format(pclose, NumberFormater)
                    vals(3) = Format(high, NumberFormater)
                    vals(4) = Format(low, NumberFormater)
                    ' Here the quantity goes through NumberFormater, so 500 with "#0.00" shows as
                    ' "500.00", while the three-column branch below shows "500".
                    vals(5) = Format(p_LastQty, NumberFormater)
                    Lst = New ListViewItem(vals)
                    ListView1.Items.Insert(0, Lst)
                Else
                    vals(0) = (Dt)
                    vals(1) = Format(p_LastRate, NumberFormater)
                    vals(2) = (p_LastQty)
                    Lst = New ListViewItem(vals)
                    ListView1.Items.Insert(0, Lst)

                End If

            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Walks from the last element to the first, so p_Data(Count - 1) becomes the top row, and
    ''' converts jDate with the chart control's FromJulianDate.
    ''' </summary>
    Public Sub SetData(ByRef p_Data As List(Of stTickData), ByRef StockChartX1 As AxSTOCKCHARTXLib.AxStockChartX, Optional ByVal NumberFormater As String = "#0.00")
        Try
            ListView1.Clear()
            ListView1.Columns.Add("Time", 120, HorizontalAlignment.Left)
            ListView1.Columns.Add("Last Rate", 100, HorizontalAlignment.Right)
            ListView1.Columns.Add("Volume", 50, HorizontalAlignment.Right)

            Me.Width = 307
            Dim Lst As ListViewItem
            Dim i As Integer
            Dim vals(3) As String
            For i = (p_Data.Count - 1) To 0 Step -1
                vals = New String(3) {}
                vals(0) = StockChartX1.FromJulianDate(p_Data(i).jDate)
                vals(1) = Format(p_Data(i).LTP, NumberFormater)
                vals(2) = p_Data(i).LTV
                Lst = New ListViewItem(vals)
                ListView1.Items.Add(Lst)
            Next

            ListView1.Refresh()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With IsGroupData False, the Close and Volume of each group fill the same three columns as a
    ''' tick list; with True, six OHLC columns are shown, which UpdateTick1 detects.
    ''' </summary>
    Public Sub SetData(ByRef p_Data As List(Of stGroupedData), ByRef StockChartX1 As AxSTOCKCHARTXLib.AxStockChartX, ByVal IsGroupData As Boolean, Optional ByVal NumberFormater As String = "#0.00")
        Try
            ListView1.Clear()
            If IsGroupData = False Then
                ListView1.Columns.Add("Time", 120, HorizontalAlignment.Left)
                ListView1.Columns.Add("Last Rate", 100, HorizontalAlignment.Right)
                ListView1.Columns.Add("Volume", 50, HorizontalAlignment.Right)

                Me.Width = 307
                Dim Lst As ListViewItem
                Dim i As Integer
                Dim vals(3) As String
                For i = (p_Data.Count - 1) To 0 Step -1
                    vals = New String(3) {}
                    vals(0) = StockChartX1.FromJulianDate(p_Data(i).jDate)
                    vals(1) = Format(p_Data(i).Close, NumberFormater)
                    vals(2) = p_Data(i).Volume
                    Lst = New ListViewItem(vals)
                    ListView1.Items.Add(Lst)
                Next


            Else
                Me.Width = 436
                ListView1.Columns.Add("Time", 120, HorizontalAlignment.Left)
                ListView1.Columns.Add("Open", 70, HorizontalAlignment.Right)
                ListView1.Columns.Add("Close", 75, HorizontalAlignment.Right)
                ListView1.Columns.Add("High", 75, HorizontalAlignment.Right)
                ListView1.Columns.Add("Low", 75, HorizontalAlignment.Right)
                ListView1.Columns.Add("Volume", 70, HorizontalAlignment.Right)


                Dim Lst As ListViewItem
                Dim i As Integer
                Dim vals(5) As String
                For i = (p_Data.Count - 1) To 0 Step -1
                    vals = New String(5) {}
                    vals(0) = StockChartX1.FromJulianDate(p_Data(i).jDate)
                    vals(1) = Format(p_Data(i).Open, NumberFormater)
                    vals(2) = Format(p_Data(i).Close, NumberFormater)
                    vals(3) = Format(p_Data(i).High, NumberFormater)
                    vals(4) = Format(p_Data(i).Low, NumberFormater)
                    vals(5) = p_Data(i).Volume
                    Lst = New ListViewItem(vals)
                    ListView1.Items.Add(Lst)
                Next
            End If
            ListView1.Refresh()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public pInterVal As Integer

    ''' <summary>
    ''' Builds the header from the column captions and then one line per item from its subitems,
    ''' cutting each trailing comma with Mid; three columns give "Time,Last Rate,Volume" then CRLF.
    ''' With no columns CSVStr stays Nothing, .Length throws, and OnError is raised.
    ''' </summary>
    Private Sub mnuSaveAsCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAsCSV.Click
        Try
            Dim XL As SaveFileDialog
            Dim CSVStr As String
            XL = New SaveFileDialog

            For i As Short = 0 To ListView1.Columns.Count - 1
                CSVStr += ListView1.Columns(i).Text + ","
            Next
            CSVStr = Mid(CSVStr, 1, CSVStr.Length - 1)
            CSVStr += vbCrLf
            For i As Integer = 0 To ListView1.Items.Count - 1
                ' Reads one subitem per column, which the rows built by this class always supply.
                For j As Short = 0 To ListView1.Columns.Count - 1
                    CSVStr += ListView1.Items(i).SubItems(j).Text + ","
                    If j = ListView1.Columns.Count - 1 Then
                        CSVStr = Mid(CSVStr, 1, CSVStr.Length - 1)
                        CSVStr += vbCrLf
                    End If
                Next
            Next
            ' Reset clears any earlier dialog settings before the default name and CSV filter are
            ' set.
            XL.Reset()
            XL.FileName = "TickData"
            XL.Filter = "CSV (Comma Delimited)|*.csv"
            If XL.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Trim(XL.FileName <> "") Then
                    ' The False argument overwrites, so saving over an existing file replaces
                    ' its old content.
                    My.Computer.FileSystem.WriteAllText(XL.FileName, CSVStr, False)
                    MsgBox("Tick list saved successfully.", , "Tick List")
                End If
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TickList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
End Class
