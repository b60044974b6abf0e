''' <summary>
''' Lists clients whose intraday net sale of a scrip exceeds the beginning-of-day holding they have
''' in it, and can export that list to an Excel file. Refresh fetches trades and holdings from
''' wserWire and sums each client's holdings under both exchange codes. It then passes each short
''' case to AddShortPosition, which appends it below the header row that CreateGrid builds.
''' iRowCount is the row counter shared by those two methods.
''' </summary>
Public Class frmShort
    ''' <summary>
    ''' Number of grid rows in use, header included; AddShortPosition increments it and then writes
    ''' at index iRowCount - 1.
    ''' </summary>
    Dim iRowCount As Integer = 1
    Public Property UserID() As String
        Get
            Return gEmpId
        End Get
        Set(ByVal value As String)
            gEmpId = value
            ' The name global receives the id itself, not a separate name.
            gEmpName = gEmpId
        End Set
    End Property
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            Dim dsShort, dsTrade, dsHold As DataSet
            Dim sClientCode, sFilter, strExchange, sStatus As String
            Dim iClientCount, iScripCode As Integer
            Dim dHldQty, dHldValue, dHldNetworth, dResult, dSellQty, dQty, dValue, dNetwroth, dBodQty, dValueOfNeg, dUnrealisedProfitLoss, dBODUnrealisedProfitLoss As Double
            Dim bPosFound As Boolean
            Dim DR As DataRow()
            sStatus = ""

            ' Reset before CreateGrid, which sizes the grid from iRowCount, so rows from an
            ' earlier refresh are dropped and new rows start right after the header.
            iRowCount = 1
            lbCount.Text = "Loading Trades"
            lbCount.Refresh()
            CreateGrid()
            ' Both requests are keyed on gEmpId, the value that UserID sets.
            dsTrade = DecompressDataSet(wserWire.GetShortClients(gEmpId), i_gDsRecePay)
            lbCount.Text = "Loading Holding"
            lbCount.Refresh()
            dsHold = DecompressDataSet(wserWire.GetShortClientsHold(gEmpId), i_gDsRecePay)
            If dsTrade Is Nothing = False Then
                For iClientCount = 0 To dsTrade.Tables(0).Rows.Count - 1
                    With dsTrade.Tables(0).Rows(iClientCount)
                        lbCount.Text = "Count " & iClientCount & " / " & dsTrade.Tables(0).Rows.Count - 1
                        lbCount.Refresh()
                        sClientCode = .Item("ClientCode").ToString.Trim
                        iScripCode = CInt(.Item("ScripCode"))
                        Dim sScripName As String = .Item("ScripName").ToString.Trim
                        strExchange = .Item("Exch").ToString.Trim
                        ' Qty is negated, so a Qty of -500 gives a sell quantity of 500.
                        dSellQty = CDbl(-.Item("Qty"))
                        dValue = CDbl(.Item("Value"))
                        dNetwroth = CDbl(.Item("Networth"))

                        Dim iHold As Integer = 0
                        ' Single quotes in the client code are doubled to keep the
                        ' DataTable.Select expression valid, and the scrip code is compared as
                        ' text.
                        sFilter = "ClientCode='" & sClientCode.Replace("'", "''") & "' AND NSECode = '" & iScripCode & "'"

                        ' Set when a holding row matches on either code, so a client with a
                        ' holding is not also listed as having no holding.
                        bPosFound = False
                        dBodQty = 0
                        DR = dsHold.Tables(0).Select(sFilter)
                        ' Select returns an empty array when nothing matches, which makes UBound
                        ' -1 and skips the loop.
                        If UBound(DR) >= 0 Then
                            For iHold = 0 To UBound(DR)
                                dHldQty = CDbl(DR(iHold)("BodQty").ToString.Trim)
                                bPosFound = True
                                dBodQty += dHldQty
                            Next
                        End If

                        ' The same scrip code is then matched against the holding's other exchange
                        ' code, and those quantities are added to the same total.
                        sFilter = "ClientCode='" & sClientCode.Replace("'", "''") & "' AND BSECode = '" & iScripCode & "'"
                        DR = Nothing
                        DR = dsHold.Tables(0).Select(sFilter)
                        If UBound(DR) >= 0 Then
                            For iHold = 0 To UBound(DR)
                                dHldQty = CDbl(DR(iHold)("BodQty").ToString.Trim)
                                bPosFound = True
                                dBodQty += dHldQty
                            Next
                        End If
                        ' Example: a sell of 500 against holdings of 200 and 100 gives a BodQty of
                        ' 300 and a short of 200. A holding of 500 or more adds no row, and no
                        ' holding reports the full 500 as short.
                        If bPosFound = False Then
                            AddShortPosition(sClientCode, iScripCode, sScripName, dSellQty, 0, dSellQty, dValue, dNetwroth)
                        ElseIf dBodQty < dSellQty Then
                            AddShortPosition(sClientCode, iScripCode, sScripName, dSellQty, dBodQty, dSellQty - dBodQty, dValue, dNetwroth)
                        End If
                        DR = Nothing
                    End With

                Next

            End If
            lbCount.Text = "Loading Done"
            lbCount.Refresh()
            dsTrade = Nothing
            dsHold = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub AddShortPosition(ByVal sClientCode As String, ByVal iScripCode As Integer, ByVal sScripName As String, ByVal dSellQty As Double, ByVal dBodQty As Double, ByVal dShortQty As Double, ByVal dValue As Double, ByVal dBodNet As Double)
        ' Raising the row count first creates the new row, which is then filled at the last index,
        ' with column 0 left empty.
        iRowCount += 1
        Me.Grid.Rows.Count = iRowCount
        Me.Grid.Rows(iRowCount - 1).Item(1) = sClientCode
        Me.Grid.Rows(iRowCount - 1).Item(2) = iScripCode
        Me.Grid.Rows(iRowCount - 1).Item(3) = sScripName
        ' Quantities and values are rounded to whole numbers and shown with group separators.
        Me.Grid.Rows(iRowCount - 1).Item(4) = Format(dSellQty, "##,##,##,###")
        Me.Grid.Rows(iRowCount - 1).Item(5) = Format(dBodQty, "##,##,##,###")
        Me.Grid.Rows(iRowCount - 1).Item(6) = Format(dShortQty, "##,##,##,###")
        Me.Grid.Rows(iRowCount - 1).Item(7) = Format(dValue, "##,##,##,###")
        Me.Grid.Rows(iRowCount - 1).Item(8) = Format(dBodNet, "##,##,##,###")
    End Sub
    Private Sub frmShortClients_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Keeps objfrmShortClient pointing at an undisposed instance once this one is disposed.
        objfrmShortClient = New frmShort()
    End Sub

    Private Sub frmShortClients_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CreateGrid()
    End Sub
    Sub CreateGrid()
        Try
            With Grid
                .Clear()
                ' Nine columns: column 0 is kept 1 pixel wide and frozen, which leaves columns 1
                ' to 8 for the data.
                .Cols.Count = 9
                .Rows.Count = iRowCount
                .Rows(0).Item(1) = "ClientCode"
                .Rows(0).Item(2) = "ScripCode"
                .Rows(0).Item(3) = "ScripName"
                .Rows(0).Item(4) = "Intraday NetQty"
                .Rows(0).Item(5) = "BodQty"
                .Rows(0).Item(6) = "ShortQty"
                .Rows(0).Item(7) = "Value"
                .Rows(0).Item(8) = "BodNetworth"
                .Cols(0).Width = 1
                .Cols(1).Width = 80
                .Cols(2).Width = 80
                .Cols(3).Width = 80
                .Cols(4).Width = 50
                .Cols(5).Width = 50
                .Cols(6).Width = 50
                .Cols(7).Width = 50
                .Cols(8).Width = 50
            End With
            Grid.Cols.Frozen = 1

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub


    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        ' Clearing the name first means a cancelled dialog leaves it empty, so the check below
        ' skips saving.
        SFD.FileName = ""
        SFD.DefaultExt = ".xls"
        SFD.Title = "Save file"

        SFD.ShowDialog()
        If SFD.FileName <> "" Then
            Grid.SaveExcel(SFD.FileName, 1, C1.Win.C1FlexGrid.FileFlags.AsDisplayed)
            MsgBox("File Created at " & SFD.FileName & " ", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub frmShortClients_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Me.Height - Grid.Top > 50 Then
                ' Leaves 30 pixels below the grid and 10 to its right, and resizes only when more
                ' than 50 pixels remain.
                Grid.Height = Me.Height - Grid.Top - 30
            End If
            If Me.Width - Grid.Left > 50 Then
                Grid.Width = Me.Width - Grid.Left - 10
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
End Class
