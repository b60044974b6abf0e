' Partial MarketWatch form code that exports the grid to a new Excel workbook as live RTD
' formulas, saves the current scrip list and grid layout as a named market watch group, and
' forwards toolbar picture clicks to the matching menu handlers. Export builds the sheet in
' memory, saves it under Logs, quits Excel, releases the COM objects and then opens the saved
' file. Group saving shares form state with the rest of the class: mGroupName, sParentGroupName
' and the flags m_IsSaveGroup, m_IsSavePreDefineGroup and DoSaveGroup decide which path runs and
' are reset once a save ends. SaveToGroupMW is the entry point, and it hands off to SaveMWGroup
' whenever a name must be asked for.
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    Private Sub mnuUpdateInExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpdateInExcel.Click
        Try

            Dim strFileName As String

            Dim objExcel As Object
            Dim wbBook As Object
            Dim wsSheet1 As Object
            Dim i As Int16

            ' Passing Missing.Value to Workbooks.Add gives Excel's default blank workbook, which
            ' must have a sheet named "sheet1" for the next lookup to succeed; otherwise the
            ' exception reaches the outer Catch and is logged.
            Dim objMissing As Object = System.Reflection.Missing.Value


            strFileName = Application.StartupPath & "\Logs\VbExcel.xlsx"

            objExcel = CreateObject("Excel.Application")

            wbBook = objExcel.Workbooks.Add(objMissing)

            wsSheet1 = wbBook.Sheets("sheet1")

            ' Cells are 1-based, so grid row i goes to sheet row i + 1. Grid row 0 still fills
            ' columns 1 to 4 of the first sheet row, but columns 5 to 15 of that row get fixed
            ' labels, so it carries no formulas.
            For i = 0 To Grid.Rows.Count - 1
                With Grid.Rows(i)
                    ' Assigning to a late-bound Cells range sets its default Value property, and a
                    ' string starting with "=" is stored as a formula.
                    wsSheet1.Cells(i + 1, 1) = .Item(cEXCH)
                    wsSheet1.Cells(i + 1, 2) = .Item(cEXCHTYPE)
                    wsSheet1.Cells(i + 1, 3) = .Item(cTOKEN)
                    wsSheet1.Cells(i + 1, 4) = .Item(cSYMBOL)

                    If i = 0 Then
                        wsSheet1.Cells(i + 1, 5) = "LastRate"
                        wsSheet1.Cells(i + 1, 6) = "UpdateTime"
                        wsSheet1.Cells(i + 1, 7) = "LastQuantity"
                        wsSheet1.Cells(i + 1, 8) = "TotalQuantity"
                        wsSheet1.Cells(i + 1, 9) = cCHANGE '"Change"
                        wsSheet1.Cells(i + 1, 10) = "%Change"
                        wsSheet1.Cells(i + 1, 11) = "AvgRate"
                        wsSheet1.Cells(i + 1, 12) = "OpenRate"
                        wsSheet1.Cells(i + 1, 13) = cHIGH '"High"
                        wsSheet1.Cells(i + 1, 14) = cLOW '"Low"
                        wsSheet1.Cells(i + 1, 15) = "PreClose"
                    Else
                        ' The RTD topic is token, exchange and exchange type joined with no
                        ' separator, then a field suffix that differs per column. For example,
                        ' token "1234", exchange "A" and type "B" give =RTD("evrera",,"1234ABL")
                        ' in the LastRate column.
                        wsSheet1.Cells(i + 1, 5) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "L" & """)"
                        wsSheet1.Cells(i + 1, 6) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "LT" & """)"
                        wsSheet1.Cells(i + 1, 7) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "LQ" & """)"
                        wsSheet1.Cells(i + 1, 8) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "TQ" & """)"
                        wsSheet1.Cells(i + 1, 9) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "Cha" & """)" 'Change
                        wsSheet1.Cells(i + 1, 10) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "PRC" & """)"
                        wsSheet1.Cells(i + 1, 11) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "Av" & """)"
                        wsSheet1.Cells(i + 1, 12) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "O" & """)"
                        wsSheet1.Cells(i + 1, 13) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "H" & """)" 'High
                        wsSheet1.Cells(i + 1, 14) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "Lo" & """)" 'Low
                        wsSheet1.Cells(i + 1, 15) = "=RTD(""evrera"",,""" & .Item(cTOKEN) & .Item(cEXCH) & .Item(cEXCHTYPE) & "Pc" & """)"
                    End If

                End With
            Next i

            ' Records whether SaveAs succeeded, so the Finally block knows how to close the
            ' workbook.
            Dim bSaved As Boolean = False
            Try
                ' Any earlier export is deleted first, so SaveAs writes to a path where no file
                ' exists.
                If FileIO.FileSystem.FileExists(strFileName) = True Then
                    FileIO.FileSystem.DeleteFile(strFileName)
                End If
                ' If SaveAs throws, the Finally block still runs. The exception then skips
                ' Process.Start and is logged by the outer Catch.
                wsSheet1.SaveAs(strFileName)
                bSaved = True
            Finally
                ' Close and Quit failures are ignored so that the COM objects are still released,
                ' and the file still opens. A book whose save failed is closed unsaved, and the
                ' failure goes on to the log below.
                Try
                    If bSaved Then wbBook.Close() Else wbBook.Close(False)
                    objExcel.Quit()
                Catch ex As Exception

                End Try

                ' Each wrapper is released even when Close or Quit failed, so the Excel process is
                ' not kept alive by this form's references.
                releaseObject(objExcel)
                releaseObject(wbBook)
                releaseObject(wsSheet1)
            End Try

            ' Opens the saved workbook with whatever application is registered for .xlsx files.
            Process.Start(strFileName)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Decrements the runtime callable wrapper's reference count on the COM object. Any exception,
    ''' such as for an object that is not a COM wrapper, is swallowed so cleanup of the remaining
    ''' objects goes on.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        End Try

    End Sub
#Region "Save Market Watch Group"
    ''' <summary>
    ''' Evt picks the prompt. Values 0, 1 and 2 mean an explicit save, which only asks about
    ''' overwriting an existing group. Other values ask "save changes?" first, and 3 in the
    ''' predefined branch asks through frmMDI.AskToSaveGroup.
    ''' </summary>
    Public Sub SaveToGroupMW(ByVal Evt As Int32)
        ' One dialog instance is created here and reused by SaveMWGroup, including its retries
        ' after an overwrite is declined.
        Dim frmCreateGroup As New frmNewGroup
        Dim i As Int16
        Try
            frmCreateGroup.quavotraGroupName.Text = mGroupName
            Dim sGrpName As Object
            sGrpName = mGroupName
            ' In VB, And binds tighter than Or. This branch runs either for a user-defined group
            ' with m_IsSaveGroup set, or for a named group with no parent and m_IsSaveGroup set.
            If sParentGroupName = "User Defined" And m_IsSaveGroup = True Or (sGrpName <> "" And sParentGroupName = "" And m_IsSaveGroup = True) Then
                If sGrpName <> "" Then
                    ' GroupExists returns 0 for a new name and 1 for an existing one. A return of
                    ' 2 leaves without saving in every branch below.
                    i = GroupExists(sGrpName)
                    If i = 1 Or i = 0 Then
                        If Evt <> 0 And Evt <> 1 And Evt <> 2 Then
                            ' Answering No marks the save as handled through DoSaveGroup and
                            ' clears m_IsSaveGroup, so nothing is written.
                            If MsgBox("Do you want to save changes for " & sGrpName & " ?", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.No Then
                                m_IsSaveGroup = False
                                DoSaveGroup = True
                                Exit Sub
                            End If
                        Else
                            If i = 1 Then
                                If MsgBox("This Group already exists. Do you want to overwrite the scrip mapping and market watch setting for this Group?", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.No Then
                                    ' Declining the overwrite does not cancel. It opens the name
                                    ' dialog so the user can pick another group name.
                                    SaveMWGroup(frmCreateGroup, sGrpName)
                                    Exit Sub
                                End If
                            ElseIf i = 2 Then
                                Exit Sub
                            End If
                        End If
                        ' A new group is registered before its settings and scrips are stored
                        ' under that name.
                        If i = 0 Then
                            AddGroup(sGrpName, "", "V")
                            mGroupName = sGrpName
                        End If
                        Me.Cursor = Cursors.WaitCursor
                        ' The grid layout is captured for the group name and stored, then the
                        ' scrip codes in m_ScripCodes1 are saved. Only the scrip save result
                        ' decides success.
                        SetMWGridSetting(GetMyGridSetting(sGrpName))
                        If Not SaveMWScrips(sGrpName, m_ScripCodes1) Then
                            MsgBox("Unable to save the setting into Group", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information, "Trade Station")
                        Else
                            ' The caption shows one less than Grid.Rows.Count as the scrip count.
                            ' After a successful save, the group counts as user defined, so later
                            ' saves take the first branch.
                            Text = "Market Watch :: " & sGrpName & " :: [" & Grid.Rows.Count - 1 & " Scrips]"
                            m_IsSaveGroup = False
                            m_IsSavePreDefineGroup = False
                            sParentGroupName = "User Defined"
                        End If
                        ' Refreshes the scrip window's group list only when that window exists.
                        If frmMDI.ObjScript IsNot Nothing Then
                            frmMDI.ObjScript.PopulateGroup()
                        End If
                        Me.Cursor = Cursors.Default
                    ElseIf i = 2 Then
                        Exit Sub
                    End If
                End If
            ElseIf sParentGroupName = "PreDefined NSE" And m_IsSavePreDefineGroup = True Or (sGrpName = "" And sParentGroupName = "") Then
                If Evt = 3 Then
                    If frmMDI.AskToSaveGroup() = False Then
                        m_IsSaveGroup = False
                        m_IsSavePreDefineGroup = False
                        DoSaveGroup = True
                        Exit Sub
                    End If
                End If
                SaveMWGroup(frmCreateGroup, sGrpName)
            End If
            frmCreateGroup = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows the name dialog with an empty box. OK saves under the typed name, and Cancel clears
    ''' both save flags and sets DoSaveGroup. Declining an overwrite calls this method again, so the
    ''' dialog repeats until the user picks a new name, confirms the overwrite or cancels.
    ''' </summary>
    Private Sub SaveMWGroup(ByRef frmCreateGroup As Object, ByVal sGrpNm As Object)
        Dim i As Int16
        CType(frmCreateGroup, frmNewGroup).quavotraGroupName.Text = ""
        If frmCreateGroup.ShowDialog = Windows.Forms.DialogResult.OK Then
            sGrpNm = CType(frmCreateGroup, frmNewGroup).quavotraGroupName.Text
            i = GroupExists(sGrpNm.ToString)
            If i = 0 Then
                AddGroup(sGrpNm, "", "V")
                mGroupName = sGrpNm
            ElseIf i = 1 Then
                If MsgBox("This Group already exists. Do you want to overwrite the scrip mapping and market watch setting for this Group?", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.No Then
                    SaveMWGroup(frmCreateGroup, sGrpNm)
                    Exit Sub
                End If
            ElseIf i = 2 Then
                Exit Sub
            End If
            ' Set here as well, so an overwritten existing group also becomes the current group.
            mGroupName = sGrpNm
            Me.Cursor = Cursors.WaitCursor
            SetMWGridSetting(GetMyGridSetting(sGrpNm))
            If Not SaveMWScrips(sGrpNm, m_ScripCodes1) Then
                MsgBox("Unable to save the setting into Group", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information, "Trade Station")
            Else
                Text = "Market Watch :: " & sGrpNm & " :: [" & Grid.Rows.Count - 1 & " Scrips]"
                sParentGroupName = "User Defined"
            End If
            If frmMDI.ObjScript IsNot Nothing Then
                frmMDI.ObjScript.PopulateGroup()
            End If
            Me.Cursor = Cursors.Default
            m_IsSaveGroup = False
            m_IsSavePreDefineGroup = False
        Else
            DoSaveGroup = True
            m_IsSaveGroup = False
            m_IsSavePreDefineGroup = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Guest users may have only one market watch. While frmMarketWatch is set, a guest's click
    ''' does nothing, but the Finally block still restores the cursor.
    ''' </summary>
    Private Sub PicAddMktWatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicAddMktWatch.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            g_LastKPressTime = GetDate()
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                If frmMarketWatch IsNot Nothing Then
                    Exit Sub
                End If
            End If
            ' Any other click creates a new window and replaces the frmMarketWatch reference.
            frmMarketWatch = New MarketWatch
            frmMarketWatch.MdiParent = frmMDI
            If g_LastMWSetting Is Nothing And g_OrderRequestCode.ToUpper = "GUEST" Then
                frmMarketWatch.StartPosition = FormStartPosition.CenterScreen
            End If
            frmMarketWatch.Show()
            ' A stored layout, if present, is applied to the new window and then cleared, so it is
            ' used only once.
            If g_LastMWSetting IsNot Nothing Then
                g_LastMWSetting.SetMaketWatch(frmMarketWatch)
                g_LastMWSetting = Nothing
            End If
            frmMarketWatch.TopMost = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub PicAddScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicAddScrip.Click
        Try
            mnuAddScrip_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PicMarketDepth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicMarketDepth.Click
        Try
            mnuMarketDepth_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PicChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicChart.Click
        Try
            lblLargeView_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PicOptionCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicOptionCalc.Click
        Try
            g_LastKPressTime = GetDate()
            ' A single calculator form is created on first use and reused after that.
            If objBlackScholes Is Nothing Then objBlackScholes = New frmBlackScholes
            objBlackScholes.MdiParent = frmMDI
            objBlackScholes.Show()
            objBlackScholes.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PicExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicExcel.Click
        Try
            mnuUpdateInExcel_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PicLoadGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLoadGroup.Click
        Try
            mnuLoadNewGroup_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PicSave_Click(sender As Object, e As EventArgs) Handles PicSave.Click
        Try
            ' Both flags are set so that whichever branch SaveToGroupMW takes is allowed to save.
            ' Evt 0 selects the explicit-save path.
            m_IsSaveGroup = True
            m_IsSavePreDefineGroup = True
            SaveToGroupMW(0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PictureBox1_MouseHover(sender As Object, e As EventArgs) Handles PictureBox1.MouseHover
        Try
            ' Sets the cursor for the whole form, and this handler never resets it.
            Me.Cursor = Cursors.Hand
        Catch ex As Exception
        End Try
    End Sub
End Class
