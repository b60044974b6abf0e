' Part of a shared module that links network events and requests to the MDI windows: it updates
' the report window's wait state, sends order confirmations to the main form, clears or fills
' chart windows, builds a docking-tab layout stream, and requests live rates for scrips. Rate
' requests flow from DataRows through RightsForBCast, which filters them, then into fixed-capacity
' ScripDetailRequest batches. Each batch is serialized by BuildByteArr, recorded with
' AddRequestedScripCode, and sent by UDP broadcast on VSAT connections or by TCP otherwise.
' RequestForRate hands VSAT logins to RequestForRate_VSAT before it builds anything. Every routine
' logs exceptions through ErrorLog and swallows them instead of rethrowing.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports TSChart.clsChartPreference
Imports System.Text
Imports System.Net.Sockets
Imports System.IO

Partial Module modWindows


    ''' <summary>
    ''' Sets the report form's wait-sign status for its order and trade books. bIsStartWaitSign
    ''' takes precedence over bIsOrderBook, so passing True always selects Start whatever the book
    ''' flag is. Nothing happens while fReports is Nothing.
    ''' </summary>
    Public Sub CloseWaitSignForOdinBooks(ByVal bIsOrderBook As Boolean, Optional ByVal bIsStartWaitSign As Boolean = False)
        Try
            If fReports IsNot Nothing Then
                If bIsStartWaitSign Then
                    fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.Start
                Else
                    If bIsOrderBook Then
                        fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForOrder
                    Else
                        ' On the trade path the setter receives two values in turn, and
                        ' CloseForNetPosition is the one left in the property afterwards.
                        fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForTrade
                        fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForNetPosition
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each OrderConf event raised by MFMessage. The same message text goes first to the
    ''' confirmation display and then to the message board, tagged with the client code.
    ''' </summary>
    Private Sub MFMessage_OrderConf(ByVal sMessage As String, ByVal Clientcode As String) Handles MFMessage.OrderConf
        Try
            frmMDI.ConfirmationsMess(sMessage, False)
            frmMDI.Write2MsgBoard(sMessage, Clientcode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Acts on every open chart child, because the form name is compared after upper-casing both
    ''' sides. The wait sign is always removed. When ISDataAvail is False, the message label is
    ''' shown and the chart is cleared, so the user does not see stale bars.
    ''' </summary>
    Public Sub RemoveWaitSineFromMarketWatch(Optional ByVal ISDataAvail As Boolean = True)
        Try
            For Each M In frmMDI.MdiChildren
                If M.Name.ToUpper() = "frmNewChart".ToUpper Then
                    Dim newChart As frmNewChart
                    newChart = DirectCast(M, frmNewChart)
                    newChart.WaitSineForChart(False)
                    If ISDataAvail = False Then
                        newChart.lblMessage.Visible = True
                        newChart.ClearChart()
                    Else
                        newChart.lblMessage.Visible = False
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes one downloaded historical data block to each open chart window showing this scrip
    ''' code. If several historical charts show the same scrip, each one gets the same Data array.
    ''' The form-name match here is case-sensitive, unlike RemoveWaitSineFromMarketWatch.
    ''' </summary>
    Public Sub FillHistoricalChart(ByVal ScripCode As Long, ByVal Exch As Char, ByVal Data() As Byte)

        Try
            For Each M In frmMDI.MdiChildren
                If M.Name = "frmNewChart" Then

                    Dim newChart As frmNewChart
                    newChart = DirectCast(M, frmNewChart)
                    ' Only a historical chart for the same scrip code receives the data. An intraday chart for
                    ' that scrip gets nothing.
                    If newChart.ScripCode = ScripCode And newChart.CtlChart1.ChartType = TSChart.ctlChart.eChartType.Historical Then
                        newChart.FillHistoricalChart(Data)
                    ElseIf newChart.ScripCode = ScripCode And newChart.CtlChart1.ChartType = TSChart.ctlChart.eChartType.IntraDay Then
                    End If
                End If

            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the tick list window reports it has closed. Setting the WithEvents field to
    ''' Nothing releases the reference and detaches its handlers, so a later use must create a fresh
    ''' instance.
    ''' </summary>
    Private Sub m_ObjTickList_CloseWindow() Handles m_ObjTickList.CloseWindow
        Try
            m_ObjTickList = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a fixed C1 docking-tab layout as an ASCII XML stream, positioned at its start so a
    ''' loader can read it directly. It has seven tab pages with ChildIndex 0 to 6 in the order
    ''' added, all visible, with the first selected. If the build throws, the error is logged and
    ''' Nothing is returned.
    ''' </summary>
    Public Function GetLayOut() As MemoryStream
        Dim MemoryStr As MemoryStream
        ' Begins as Nothing. VB's &= treats Nothing as an empty string, so the first append gives
        ' the XML declaration.
        Dim ribbonLayout As String
        Try

            ribbonLayout &= "<?xml version=""1.0"" encoding=""utf-8""?>"

            ribbonLayout &= "<AllDockingTabs xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">"

            ribbonLayout &= "<CommandDocks>"

            ribbonLayout &= "<C1CommandDockReflector>"

            ribbonLayout &= "<Id>1</Id>"

            ribbonLayout &= "<Size>"

            ribbonLayout &= "<Width>1366</Width>"

            ribbonLayout &= "<Height>122</Height>"

            ribbonLayout &= "</Size>"

            ribbonLayout &= "<DockingTabs>"

            ribbonLayout &= "<C1DockingTabReflector>"

            ribbonLayout &= "<DockingTabPages>"

            ribbonLayout &= "<C1DockingTabPageReflector>"

            ribbonLayout &= "<Name>TbConfirmation</Name>"

            ribbonLayout &= "<TabVisible>true</TabVisible>"

            ribbonLayout &= "<ChildIndex>0</ChildIndex>"

            ribbonLayout &= "</C1DockingTabPageReflector>"

            ribbonLayout &= "<C1DockingTabPageReflector>"

            ribbonLayout &= "<Name>TbExchMessage</Name>"

            ribbonLayout &= "<TabVisible>true</TabVisible>"

            ribbonLayout &= "<ChildIndex>1</ChildIndex>"

            ribbonLayout &= "</C1DockingTabPageReflector>"

            ribbonLayout &= "<C1DockingTabPageReflector>"

            ribbonLayout &= "<Name>tbCurrencyExchMessage</Name>"

            ribbonLayout &= "<TabVisible>true</TabVisible>"

            ribbonLayout &= "<ChildIndex>2</ChildIndex>"

            ribbonLayout &= "</C1DockingTabPageReflector>"

            ribbonLayout &= "<C1DockingTabPageReflector>"

            ribbonLayout &= "<Name>Tbiiflequitycalls</Name>"

            ribbonLayout &= "<TabVisible>true</TabVisible>"

            ribbonLayout &= "<ChildIndex>3</ChildIndex>"

            ribbonLayout &= "</C1DockingTabPageReflector>"

            ribbonLayout &= "<C1DockingTabPageReflector>"

            ribbonLayout &= "<Name>tbcallscurrency</Name>"

            ribbonLayout &= "<TabVisible>true</TabVisible>"

            ribbonLayout &= "<ChildIndex>4</ChildIndex>"

            ribbonLayout &= "</C1DockingTabPageReflector>"

            ribbonLayout &= "<C1DockingTabPageReflector>"

            ribbonLayout &= " <Name>Tbmarketnews</Name>"

            ribbonLayout &= " <TabVisible>true</TabVisible>"

            ribbonLayout &= "<ChildIndex>5</ChildIndex>"

            ribbonLayout &= "</C1DockingTabPageReflector>"

            ribbonLayout &= "<C1DockingTabPageReflector>"

            ribbonLayout &= "<Name>tbsysmessage</Name>"

            ribbonLayout &= " <TabVisible>true</TabVisible>"

            ribbonLayout &= "<ChildIndex>6</ChildIndex>"

            ribbonLayout &= "</C1DockingTabPageReflector>"

            ribbonLayout &= "</DockingTabPages>"

            ribbonLayout &= "<Name>C1DockingTab1</Name>"

            ribbonLayout &= "<CreatorDockingTab/>"

            ' The dock size (1366 by 122) and the parent Y offset of 561 are fixed here and do not
            ' depend on the current screen or form size.
            ribbonLayout &= "<Size> <Width>1366</Width><Height>122</Height></Size><OldBounds><Location> <X>0</X><Y>0</Y> </Location> <Size>"

            ribbonLayout &= " <Width>0</Width><Height>0</Height></Size><X>0</X><Y>0</Y><Width>0</Width> <Height>0</Height></OldBounds>"

            ribbonLayout &= " <Location><X>0</X><Y>0</Y>  </Location> <ParentLocation><X>0</X> <Y>561</Y></ParentLocation>"

            ribbonLayout &= " <AutoHiding>false</AutoHiding>  <Floating>false</Floating>  <SelectedIndex>0</SelectedIndex>"

            ribbonLayout &= " </C1DockingTabReflector> </DockingTabs> </C1CommandDockReflector> </CommandDocks></AllDockingTabs>"

            ' ASCII is enough because every character appended above is plain ASCII, which also
            ' matches the utf-8 declaration.
            MemoryStr = New MemoryStream(System.Text.Encoding.ASCII.GetBytes(ribbonLayout))

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return MemoryStr

    End Function
    ''' <summary>
    ''' Decides whether the user may receive broadcast rates for an exchange and segment pair. Any
    ''' role other than Dealer is always allowed. For a dealer, N or B with type M is always
    ''' allowed, and the other pairs depend on the matching GlobalParam view flag. For example, Exch
    ''' "N" with ExchType "D" passes only when ViewRightsNSEFO is True.
    ''' </summary>
    Public Function RightsForBCast(ByVal Exch As Char, ByVal ExchType As Char) As Boolean
        Try
            If GlobalParam.UserRole <> UserRole.Dealer Then
                Return True
            End If
            If (Exch = "N" Or Exch = "B") And ExchType = "M" Then
                Return True
            ElseIf Exch = "M" And ExchType = "D" AndAlso GlobalParam.ViewRightsMCX OrElse Exch = "N" And ExchType = "X" And GlobalParam.ViewRightsNCDEX Then
                Return True
            ElseIf Exch = "N" And ExchType = "C" AndAlso GlobalParam.ViewRightsNSECash Then
                Return True
            ElseIf Exch = "N" And (ExchType = "D" OrElse ExchType = "P") AndAlso GlobalParam.ViewRightsNSEFO Then
                Return True
            ElseIf Exch = "B" And (ExchType = "D" OrElse ExchType = "P") AndAlso GlobalParam.ViewRightsBSEFO Then
                Return True
            ElseIf Exch = "B" And ExchType = "C" AndAlso GlobalParam.ViewRightsBSECash Then
                Return True
            ElseIf Exch = "N" And ExchType = "U" AndAlso (GlobalParam.AllowedNSECurr Or GlobalParam.ViewRightsNSECurrency) Then
                Return True
            ElseIf Exch = "B" And ExchType = "U" AndAlso (GlobalParam.AllowedBSECurr Or GlobalParam.ViewRightsBSECurrency) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' When an exception occurs, the scrip is treated as permitted rather than filtered
            ' out.
            Return True
        End Try
    End Function



    ''' <summary>
    ''' Rows are sent in batches of up to 100 permitted scrips. For example, 250 permitted rows go
    ''' out as 100 and 100 with DownloadComplete = 0, then 50 with DownloadComplete = 1. If the
    ''' permitted rows fill whole batches exactly, the last full batch carries DownloadComplete = 1.
    ''' </summary>
    Public Sub RequestForRate_VSAT(ByVal DR() As DataRow, ByVal isFoScrip As Boolean)
        ' One request struct is reused for every batch. Its 100-slot detail array is allocated
        ' once here and is not cleared between batches.
        Dim ScripReq As Custom.ScripDetailRequest
        ReDim ScripReq.ScripMktDetails(99)

        Dim i As Integer, j As Short
        Dim sndData() As Byte
        Try
            ScripReq.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
            ' The length is measured once, before any batch is filled, so every batch sent carries
            ' the same MsgLen whatever NoOfScrips is.
            ScripReq.MsgHeader.MsgLen = CType(System.Runtime.InteropServices.Marshal.SizeOf(ScripReq), Short)
            If DR.GetUpperBound(0) >= 0 Then
                j = 0
                For i = 0 To DR.GetUpperBound(0)
                    ' Chr(Asc(...)) reduces each column value to its first character before the
                    ' rights check.
                    If RightsForBCast(Chr(Asc(DR(i)("Exch"))), Chr(Asc(DR(i)("ExchType")))) Then
                        ' Slots 0 to 98 are only filled. The row that lands in slot 99 makes 100
                        ' entries, and that triggers the send.
                        If j < 99 Then
                            ScripReq.ScripMktDetails(j).Exch = Asc(DR(i)("Exch"))
                            ScripReq.ScripMktDetails(j).ExchType = Asc(DR(i)("ExchType"))
                            ScripReq.ScripMktDetails(j).Token = CType(DR(i)("ScripCode"), UInteger)

                            j = j + 1
                        Else
                            ScripReq.ScripMktDetails(j).Exch = Asc(DR(i)("Exch"))
                            ScripReq.ScripMktDetails(j).ExchType = Asc(DR(i)("ExchType"))
                            ScripReq.ScripMktDetails(j).Token = CType(DR(i)("ScripCode"), UInteger)
                            j = j + 1
                            ScripReq.NoOfScrips = j
                            ' Here the completion flag depends on whether any later row remains
                            ' that should be broadcast, instead of being fixed at 0 for a full
                            ' batch.
                            ScripReq.DownloadComplete = IIf(MarketWatch.HasMoreBCastScrips(DR, i + 1), 0, 1)
                            sndData = Functions.MyFunc.BuildByteArr(sndData, ScripReq)
                            Module1.AddRequestedScripCode(ScripReq)
                            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                                WebSerMethod.UDP_BroadCast_Scrip(sndData, 1)
                            Else
                                TCPWraper.SendDataToServer(sndData, "RequestForRate_VSAT count >99")
                            End If

                            ' Resetting j starts the next batch at slot 0. Old entries past the
                            ' new count stay in the array, but NoOfScrips limits how many count.
                            j = 0
                        End If
                    End If
                Next
                ' j is 0 here when no row passed the rights check, or when the last permitted row
                ' completed a full batch that was already sent inside the loop.
                If j = 0 Then Exit Sub
                ScripReq.NoOfScrips = j
                ScripReq.DownloadComplete = 1
                sndData = Functions.MyFunc.BuildByteArr(sndData, ScripReq)
                Module1.AddRequestedScripCode(ScripReq)
                If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    WebSerMethod.UDP_BroadCast_Scrip(sndData, 1)
                Else
                    TCPWraper.SendDataToServer(sndData, "RequestForRate_VSAT")
                End If
                j = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Batches up to 100 permitted scrips per request. A full batch is flushed only when a 101st
    ''' permitted row arrives, so the final batch is always sent after the loop with
    ''' DownloadComplete = 1. For example, 200 permitted rows give 100 rows with flag 0, then 100
    ''' rows with flag 1. 250 rows give 100 and 100 with flag 0, then 50 with flag 1.
    ''' </summary>
    Public Sub RequestForRate(ByVal DR() As DataRow, ByVal isFoScrip As Boolean)
        Dim ScripReq As Custom.ScripDetailRequest
        ReDim ScripReq.ScripMktDetails(99)

        Dim i As Integer, j As Short
        Dim sndData() As Byte
        Try
            ' VSAT logins go to the variant that chooses the completion flag per batch, and
            ' nothing below runs for them.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                RequestForRate_VSAT(DR, isFoScrip)
                Exit Sub
            End If
            ScripReq.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
            ScripReq.MsgHeader.MsgLen = CType(System.Runtime.InteropServices.Marshal.SizeOf(ScripReq), Short)
            If DR.GetUpperBound(0) >= 0 Then
                j = 0
                For i = 0 To DR.GetUpperBound(0)
                    ' With Option Strict Off, the raw column values are converted implicitly to
                    ' Char for the rights check.
                    If RightsForBCast(DR(i)("Exch"), DR(i)("ExchType")) Then
                        If j < 100 Then
                            ScripReq.ScripMktDetails(j).Token = CType(DR(i)("ScripCode"), UInteger)
                            ScripReq.ScripMktDetails(j).Exch = Asc(DR(i)("Exch"))
                            ScripReq.ScripMktDetails(j).ExchType = Asc(DR(i)("ExchType"))
                            j = j + 1
                        Else

                            ScripReq.NoOfScrips = j
                            ' A flush inside the loop is never the last batch, because the current
                            ' row is still waiting to go into the next one.
                            ScripReq.DownloadComplete = 0
                            sndData = Functions.MyFunc.BuildByteArr(sndData, ScripReq)
                            Module1.AddRequestedScripCode(ScripReq)
                            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                                WebSerMethod.UDP_BroadCast_Scrip(sndData, 1)
                            Else
                                TCPWraper.SendDataToServer(sndData, "RequestForRate Scripcode " + DR(i)("ScripCode"))
                            End If
                            ' Reallocating gives the next batch a zeroed array, so it carries no
                            ' entries left over from the batch just sent. The current row then
                            ' goes into slot 0.
                            ReDim ScripReq.ScripMktDetails(99)
                            j = 0
                            ScripReq.ScripMktDetails(j).Token = CType(DR(i)("ScripCode"), UInteger)
                            ScripReq.ScripMktDetails(j).Exch = Asc(DR(i)("Exch"))
                            ScripReq.ScripMktDetails(j).ExchType = Asc(DR(i)("ExchType"))
                            j = j + 1
                        End If
                    End If
                Next
                ' j can only be 0 here when no row passed RightsForBCast, because every flush
                ' inside the loop leaves one row in the new batch.
                If j = 0 Then Exit Sub
                ScripReq.NoOfScrips = j
                ScripReq.DownloadComplete = 1
                sndData = Functions.MyFunc.BuildByteArr(sndData, ScripReq)
                Module1.AddRequestedScripCode(ScripReq)
                If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    WebSerMethod.UDP_BroadCast_Scrip(sndData, 1)
                Else
                    TCPWraper.SendDataToServer(sndData, "RequestForRate")
                End If
                j = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Module
