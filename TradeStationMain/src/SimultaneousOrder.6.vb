' Keeps the two legs of the simultaneous-order screen in line with each leg's chosen exchange and
' segment. FillValidity rebuilds a leg's validity list from its exchange and segment combos.
' Selecting the first entry raises that leg's SelectedIndexChanged handler, which then enables or
' disables the matching valid-up-to picker and resets its date. Leg 1 uses the unsuffixed controls
' and leg 2 the controls ending in 2, so both paths must be edited together. FillClients
' separately sets up the client code box with upper-case autocomplete from a shared list.
Imports Bidder.QUAVOTRAInput
Imports System.Data.OleDb
Imports Mutual_Fund.MSG
Imports Bidder.Boardlotcals
Imports Functions.Instruments
Imports C1.Win.C1FlexGrid
Imports Bidder.WebClientDisplay
Imports Bidder.Validation
Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OrderNumber picks the leg: 1 fills cmbValidity1 and 2 fills cmbValidity2, and any other
    ''' value leaves both lists untouched. Each branch clears its list before adding, so calling
    ''' this again after an exchange or segment change does not duplicate entries.
    ''' </summary>
    Private Sub FillValidity(OrderNumber As Integer)
        '  This Sub Fill Validity Field on Order Page

        If OrderNumber = 1 Then

            ' NSE and BSE offer VTD only for Equity, while their Futures, Options, CurrFut and
            ' CurrOpt segments get DAY and IOC only. If the exchange is NSE or BSE but the segment
            ' matches none of these, no branch runs and the list keeps its previous items.
            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                cmbValidity1.Items.Clear()
                cmbValidity1.Items.Add("DAY")
                cmbValidity1.Items.Add("IOC")
                cmbValidity1.Items.Add("VTD")
                ' Selecting DAY here also runs cmbValidity1_SelectedIndexChanged, so the
                ' valid-up-to picker starts reset to GetDate and disabled.
                cmbValidity1.SelectedIndex = 0


            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Futures" Then
                cmbValidity1.Items.Clear()
                cmbValidity1.Items.Add("DAY")
                cmbValidity1.Items.Add("IOC")
                cmbValidity1.SelectedIndex = 0


            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Options" Then
                cmbValidity1.Items.Clear()
                cmbValidity1.Items.Add("DAY")
                cmbValidity1.Items.Add("IOC")
                cmbValidity1.SelectedIndex = 0

            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrFut" Then
                cmbValidity1.Items.Clear()
                cmbValidity1.Items.Add("DAY")
                cmbValidity1.Items.Add("IOC")
                cmbValidity1.SelectedIndex = 0

            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrOpt" Then
                cmbValidity1.Items.Clear()
                cmbValidity1.Items.Add("DAY")
                cmbValidity1.Items.Add("IOC")
                cmbValidity1.SelectedIndex = 0

            ElseIf cmbExch.Text.Trim = "MCX" Then
                cmbValidity1.Items.Clear()
                cmbValidity1.Items.Add("DAY")
                cmbValidity1.Items.Add("GTD")
                cmbValidity1.Items.Add("GTC")
                cmbValidity1.Items.Add("IOC")
                cmbValidity1.Items.Add("EOS")
                cmbValidity1.SelectedIndex = 0

            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                cmbValidity1.Items.Clear()
                cmbValidity1.Items.Add("DAY")
                cmbValidity1.Items.Add("GTD")
                cmbValidity1.Items.Add("GTC")
                cmbValidity1.Items.Add("IOC")
                cmbValidity1.SelectedIndex = 0

            End If

        ElseIf OrderNumber = 2 Then

            ' Mirrors the leg 1 branches but reads cmbExch2 and cmbExchType2, so any change to the
            ' lists above needs the same change here.
            If (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Equity" Then
                cmbValidity2.Items.Clear()
                cmbValidity2.Items.Add("DAY")
                cmbValidity2.Items.Add("IOC")
                cmbValidity2.Items.Add("VTD")
                cmbValidity2.SelectedIndex = 0


            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Futures" Then
                cmbValidity2.Items.Clear()
                cmbValidity2.Items.Add("DAY")
                cmbValidity2.Items.Add("IOC")
                cmbValidity2.SelectedIndex = 0


            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Options" Then
                cmbValidity2.Items.Clear()
                cmbValidity2.Items.Add("DAY")
                cmbValidity2.Items.Add("IOC")
                cmbValidity2.SelectedIndex = 0

            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "CurrFut" Then
                cmbValidity2.Items.Clear()
                cmbValidity2.Items.Add("DAY")
                cmbValidity2.Items.Add("IOC")
                cmbValidity2.SelectedIndex = 0

            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "CurrOpt" Then
                cmbValidity2.Items.Clear()
                cmbValidity2.Items.Add("DAY")
                cmbValidity2.Items.Add("IOC")
                cmbValidity2.SelectedIndex = 0

            ElseIf cmbExch2.Text.Trim = "MCX" Then
                cmbValidity2.Items.Clear()
                cmbValidity2.Items.Add("DAY")
                cmbValidity2.Items.Add("GTD")
                cmbValidity2.Items.Add("GTC")
                cmbValidity2.Items.Add("IOC")
                cmbValidity2.Items.Add("EOS")
                cmbValidity2.SelectedIndex = 0
            ElseIf cmbExch2.Text.Trim = "NCDEX" Then
                cmbValidity2.Items.Clear()
                cmbValidity2.Items.Add("DAY")
                cmbValidity2.Items.Add("GTD")
                cmbValidity2.Items.Add("GTC")
                cmbValidity2.Items.Add("IOC")
                cmbValidity2.SelectedIndex = 0
            End If

        End If

    End Sub
    ''' <summary>
    ''' Only GTD and VTD let the user pick an expiry. Every other validity, including DAY, IOC, GTC
    ''' and EOS, resets the picker to GetDate and locks it.
    ''' </summary>
    Private Sub cmbValidity1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbValidity1.SelectedIndexChanged
        Try
            If cmbValidity1.Text = "GTD" Or cmbValidity1.Text = "VTD" Then
                quavotraValidUpTo1.Enabled = True
                If cmbValidity1.Text = "GTD" Then
                    ' GTD defaults to one day after GetDate, so if GetDate gives day N the picker
                    ' opens on day N+1. VTD defaults to GetDate itself.
                    quavotraValidUpTo1.Value = DateAdd(DateInterval.Day, 1, GetDate)
                Else
                    quavotraValidUpTo1.Value = GetDate
                End If
            Else
                quavotraValidUpTo1.Value = GetDate
                quavotraValidUpTo1.Enabled = False
            End If
        Catch ex As Exception
            ' Exceptions are logged and swallowed, so the picker may be left in whatever state it
            ' reached before the failure.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same rules as cmbValidity1_SelectedIndexChanged to leg 2's validity combo and
    ''' quavotraValidUpTo2.
    ''' </summary>
    Private Sub cmbValidity2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbValidity2.SelectedIndexChanged
        Try
            If cmbValidity2.Text = "GTD" Or cmbValidity2.Text = "VTD" Then
                quavotraValidUpTo2.Enabled = True
                If cmbValidity2.Text = "GTD" Then
                    quavotraValidUpTo2.Value = DateAdd(DateInterval.Day, 1, GetDate)
                Else
                    quavotraValidUpTo2.Value = GetDate
                End If
            Else
                quavotraValidUpTo2.Value = GetDate
                quavotraValidUpTo2.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Suggestions come from g_ClientCodeForAutoFill, with suggest-and-append completion, and typed
    ''' text is forced to upper case.
    ''' </summary>
    Private Sub FillClients()

        Try
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            ' The box is prefilled with g_ClientCode only when iClientType is 1. Otherwise its
            ' text and enabled state are left as they were.
            If GlobalParam.iClientType = 1 Then
                quavotraClientCode.Text = g_ClientCode
                ' The box is locked for users whose role is Client, so they keep the prefilled
                ' code, while every other role can still edit it.
                quavotraClientCode.Enabled = Not (GlobalParam.UserRole = Module1.UserRole.Client)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
