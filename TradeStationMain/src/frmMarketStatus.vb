''' <summary>
''' Fills the market status form when it loads, showing each exchange segment's trading rights from
''' global flags and its open or closed state from the web service. The service reply is split into
''' pipe-separated records whose comma fields pick a label and set it to Open or Close; any other
''' reply is shown to the user.
''' </summary>
Public Class frmMarketStatus

    Private Sub frmMarketStatus_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim tmpstr As String = ""
        Try
            ' Any rights flag that is not True shows "N".
            lblNSECashrights.Text = IIf(AllowedNseCash = True, "Y", "N")
            lblNSEDeriRights.Text = IIf(AllowedNseFO = True, "Y", "N")
            lblBSECashRights.Text = IIf(AllowedBseCash = True, "Y", "N")
            lblBSEFORights.Text = IIf(AllowedBseFO = True, "Y", "N")
            lblNCDEXRights.Text = IIf(AllowedNCDEX = True, "Y", "N")
            lblMCXRights.Text = IIf(AllowedMCX = True, "Y", "N")
            lblNSECurrRights.Text = IIf(AllowedNSECurr = True, "Y", "N")

            tmpstr = WebSerMethod.CheckMarketStatus

            If tmpstr <> "" Then
                ' Only a reply starting with "N," is parsed as status records; any other non-empty
                ' reply is shown as a message.
                If tmpstr.IndexOf("N,") = 0 Then
                    Dim exch() As String = tmpstr.Split("|")
                    ' The loop stops one short of the upper bound, so text after the final pipe is
                    ' never read; "N,C,Y|N,D,N|" gives three pieces and i runs 0 to 1.
                    For i As Integer = 0 To exch.GetUpperBound(0) - 1
                        ' Field 0 and field 1 choose the label and field 2 equal to "Y" means
                        ' Open. Unmatched pairs leave their label unchanged.
                        If exch(i).Split(",")(0) = "N" And exch(i).Split(",")(1) = "C" Then
                            lblNSECash.Text = IIf(exch(i).Split(",")(2) = "Y", "Open", "Close")
                        ElseIf exch(i).Split(",")(0) = "N" And exch(i).Split(",")(1) = "D" Then
                            NSEFO.Text = IIf(exch(i).Split(",")(2) = "Y", "Open", "Close")
                        ElseIf exch(i).Split(",")(0) = "B" And exch(i).Split(",")(1) = "C" Then
                            BSE.Text = IIf(exch(i).Split(",")(2) = "Y", "Open", "Close")
                        ElseIf exch(i).Split(",")(0) = "B" And exch(i).Split(",")(1) = "D" Then
                            lblBSEDeri.Text = IIf(exch(i).Split(",")(2) = "Y", "Open", "Close")
                        ElseIf exch(i).Split(",")(0) = "M" And exch(i).Split(",")(1) = "D" Then
                            lblMCXClose.Text = IIf(exch(i).Split(",")(2) = "Y", "Open", "Close")
                        ElseIf exch(i).Split(",")(0) = "N" And exch(i).Split(",")(1) = "X" Then
                            lblNCDEXClose.Text = IIf(exch(i).Split(",")(2) = "Y", "Open", "Close")
                        ElseIf exch(i).Split(",")(0) = "N" And exch(i).Split(",")(1) = "U" Then
                            lblNSECurr.Text = IIf(exch(i).Split(",")(2) = "Y", "Open", "Close")
                        End If
                    Next

                Else
                    MsgBox(tmpstr)
                End If
            Else
                MsgBox("Market Status not available")
            End If
        Catch ex As Exception
            ' A record with fewer than three fields throws here and stops the remaining labels
            ' from updating.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
