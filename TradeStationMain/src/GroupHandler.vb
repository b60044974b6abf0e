' Keeps the in-memory scrip groups and stores per-client window and grid settings on disk. Groups
' live in the global DataSets g_DSGroupMaster and g_DSGroupDetails, and rows are matched by
' GroupName and either the current client code g_OrderRequestCode or 'ALL'. Each kind of setting
' is one ArrayList written with BinaryFormatter to its own file. Setters read the whole list
' through ReadBinaryFile, replace or append the entry for the client (and group or window key),
' and write everything back through Serialize2File. Getters return the first matching entry, and
' several of them delete a file they could not read.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Module GroupHandler
    ''' <summary>
    ''' Path of the grid-settings file in the startup folder, with no extension, holding one entry
    ''' per client code and group name.
    ''' </summary>
    Dim MWGridSetting As String = Application.StartupPath & "\MWGridSetting"
    ''' <summary>
    ''' Path of the selected-indices file, holding a one-element list whose only item is the
    ''' String(,) passed to SaveIndices.
    ''' </summary>
    Dim INDICESSETTING As String = Application.StartupPath & "\Indices"
    ''' <summary>
    ''' AddNewUserDefineGroup is called first, then the shared master is updated. Any exception is
    ''' logged and gives False, even if the first call had already succeeded.
    ''' </summary>
    Public Function AddGroup(ByVal GroupName As String, ByVal Description As String, ByVal Scope As String) As Boolean
        Try
            AddNewUserDefineGroup(GroupName, Scope)
            ' With no tables loaded yet, a copy of the user-defined master is taken over (the
            ' next group is added to each, as AddScrip keeps its own copy of the details).
            If g_DSGroupMaster.Tables.Count <= 0 Then
                g_DSGroupMaster = g_DSUserDefineGroupMaster.Copy
            Else
                ' Header ID "0" and bUserDefineGroup False add the row in memory only, so no XML
                ' write happens here.
                AddGroupInDS(g_DSGroupMaster, "0", GroupName, Scope, False)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one row to the first table of DS, stamped with the current client code and GetDate.
    ''' Errors are not logged here, only reported as False.
    ''' </summary>
    Public Function AddGroupInDS(ByRef DS As DataSet, ByVal HeaderID As String, ByVal GroupName As String, ByVal Scope As String, ByVal bUserDefineGroup As Boolean) As Boolean
        Try
            Dim dr As DataRow = DS.Tables(0).NewRow
            dr("headerID") = HeaderID
            dr("GroupName") = GroupName
            dr("ClientCode") = g_OrderRequestCode
            dr("CreateDate") = GetDate()
            dr("Scope") = Scope
            DS.Tables(0).Rows.Add(dr)
            ' AcceptChanges marks the new row as unchanged, so the table carries no pending
            ' "Added" state into the XML write that follows.
            DS.Tables(0).AcceptChanges()
            If bUserDefineGroup = True Then  'Changed for Signal Group Addition
                MyXMLHandler.WriteInGroupMaster(DS)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 for not found and also on any error, so callers cannot tell the two apart.
    ''' </summary>
    Public Function GroupExists(ByVal GroupName As String) As Short ' 1=Existing User Group but 2= Preloaded Group
        Try
            ' Single quotes are doubled because the name sits inside a quoted literal of the
            ' DataTable filter, so a name such as O'Neil becomes 'O''Neil'.
            Dim strSearchCriteria As String = "GroupName='" & GroupName.Replace("'", "''") & "'"
            strSearchCriteria += "AND (ClientCode='" & g_OrderRequestCode & "'"
            strSearchCriteria += " OR ClientCode='ALL')"
            Dim Rows() As DataRow = GetDataRow(g_DSGroupMaster, strSearchCriteria, "")

            ' GetUpperBound(0) is -1 for an empty array, so this test means at least one row
            ' matched.
            If Rows.GetUpperBound(0) >= 0 Then
                ' Only the first matching row decides the result. For example, if a group "Bank"
                ' exists with ClientCode 'ALL', the result is 2, and a row owned by the client
                ' gives 1.
                If Rows(0).Item("ClientCode").ToString.ToUpper = "All".ToUpper = True Then
                    Return 2
                End If
                Return 1
            End If
            Return 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' This function gets string of scrips in the specified group Separated by comma
    ''' </summary>
    ''' <param name="ExisingScrip">This function returns only scrips which are not in the existing scrip string, already added for the group</param>
    Public Function GetScripDetailsForGroup(ByVal GroupName As String, ByVal ExisingScrip As String) As String
        Dim FilterString As String
        Dim FilteredData() As DataRow = New DataRow() {}
        Dim ScripList As String = ""
        Dim i As Int32

        Try
            FilterString = "GroupName = '" & GroupName & "'"
            If Trim(ExisingScrip) <> "" Then
                ' ExisingScrip is inserted as is, so it must already be a comma-separated list of
                ' values that the filter syntax accepts inside NOT IN.
                FilterString += " AND ScripCode NOT IN (" & ExisingScrip & ")"
            End If
            FilterString += " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"
            FilteredData = GetDataRow(g_DSGroupDetails, FilterString, "")

            For i = 0 To FilteredData.GetUpperBound(0)
                ' The same scrip can match through both a client row and an 'ALL' row. Any code
                ' whose "'code|" prefix is already in the text is skipped, so each code appears
                ' once.
                If ScripList.IndexOf("'" & FilteredData(i).Item("ScripCode").ToString.Trim & "|") >= 0 Then Continue For
                ' For these three group names the exchange fields are always written as N and D,
                ' whatever the row's Exch and ExchType hold.
                If GroupName.ToUpper = "NEARFUTURE".ToUpper Or _
                    GroupName.ToUpper = "NEXTFUTURE".ToUpper Or _
                    GroupName.ToUpper = "FARFUTURE".ToUpper Then
                    ScripList = ScripList & "'" & FilteredData(i).Item("ScripCode").ToString.Trim & "|" & "N" & "|" & "D" & "',"
                Else
                    ScripList = ScripList & "'" & FilteredData(i).Item("ScripCode").ToString.Trim & "|" & FilteredData(i).Item("Exch").ToString.Trim & "|" & FilteredData(i).Item("ExchType").ToString.Trim & "',"
                End If
            Next
            ' Removes the trailing comma. For example, two rows 101 and 102 in NEARFUTURE give
            ' "'101|N|D','102|N|D'". With no rows the text is empty.
            If Trim(ScripList).Length > 1 Then
                ScripList = ScripList.Substring(0, ScripList.Length - 1)
            Else
                ScripList = ""
            End If
        Catch ex As Exception
            ' On an error the text built so far is still returned.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ScripList
    End Function

    ''' <summary>
    ''' Follows the same pattern as AddGroup. AddScripInUserDefineGroup runs first. When no details
    ''' table is loaded yet, the whole set is reloaded from the user-defined XML details instead of
    ''' adding one row.
    ''' </summary>
    Public Function AddScrip(ByVal ScripCode As Integer, ByVal GroupName As String, ByVal Exch As String, ByVal ExchType As String) As Boolean
        Try
            AddScripInUserDefineGroup(GroupName, ScripCode, Exch, ExchType)
            If g_DSGroupDetails.Tables.Count <= 0 Then
                g_DSGroupDetails = MyXMLHandler.ReadFromUserDefineGroupDetails
            Else
                AddScripInDS(g_DSGroupDetails, GroupName, ScripCode, Exch, ExchType)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the Boolean comes back as Object. The row is added without
    ''' AcceptChanges and so keeps its Added state.
    ''' </summary>
    Public Function AddScripInDS(ByRef DS As DataSet, ByVal GroupName As String, ByVal ScripCode As Integer, ByVal Exch As String, ByVal ExchType As String)
        Dim dr As DataRow
        Try
            dr = DS.Tables(0).NewRow
            dr("ClientCode") = g_OrderRequestCode
            dr("GroupName") = GroupName
            dr("ScripCode") = ScripCode

            ' Exch and ExchType are set only when both are non-empty. Otherwise both columns keep
            ' their default values.
            If Exch <> "" And ExchType <> "" Then 'All Scrip at GrpDet saved with Exch & ExchType
                dr("Exch") = Exch
                dr("ExchType") = ExchType
            End If
            dr("AddDate") = GetDate()
            DS.Tables(0).Rows.Add(dr)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Used by Market Watch Only. Scrip Add after search is not added in userdefined Group but only in grp details
    ''' </summary>
    ''' <param name="ScripCds1">A temporary array containing details of search scrip. It is from here details of scrips searched from quote screen are saved in DB</param>
    Public Function SaveMWScrips(ByVal GroupName As String, ByVal ScripCds1 As ArrayList) As Boolean
        Dim FilterString As String = ""
        Try
            FilterString = "GroupName='" & GroupName & "' AND ClientCode='" & g_OrderRequestCode & "'"
            FilterString += " AND Scope<>'D'"
            Dim Rows() As DataRow = GetDataRow(g_DSGroupMaster, FilterString, "")
            If Rows.GetUpperBound(0) >= 0 Then 'check If Group NAme & user id present in grpMaster
                FilterString = "GroupName = '" & GroupName & "'"
                FilterString += " AND ClientCode = '" & g_OrderRequestCode & "'"
                ' The filter result is a separate array, so removing its rows from the table
                ' inside the loop does not shift the indexes being walked.
                Rows = GetDataRow(g_DSGroupDetails, FilterString, "")
                Dim DeletedIndex As Integer
                For DeletedIndex = 0 To Rows.GetUpperBound(0)
                    g_DSGroupDetails.Tables(0).Rows.Remove(Rows.GetValue(DeletedIndex))
                Next

                ' The same group and client filter clears the user-defined detail copy, so both
                ' sets start empty before the new scrips are added.
                Rows = GetDataRow(g_DSUserDefineDetail, FilterString, "")
                For DeletedIndex = 0 To Rows.GetUpperBound(0)
                    g_DSUserDefineDetail.Tables(0).Rows.Remove(Rows.GetValue(DeletedIndex))
                Next
                '--now add all sel scrip for specified grp & user&& remove deleted scrip from datasets-----
                Dim i As Integer
                For i = 0 To ScripCds1.Count - 1
                    ' Each entry is split on "|" into code, exchange and exchange type, for
                    ' example "500|N|C". An entry with fewer than three parts, or a non-numeric
                    ' code, throws and ends the method with False.
                    AddScrip(CInt(ScripCds1(i).ToString.Split("|")(0)), GroupName, ScripCds1(i).ToString.Split("|")(1), ScripCds1(i).ToString.Split("|")(2))
                Next
                ' Only the user-defined detail set is written to XML, once all the entries have
                ' been added through AddScrip.
                MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
                ' DoEvents lets the form process pending window messages before the call returns.
                System.Windows.Forms.Application.DoEvents()
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes at most the first matching row from each of the two detail sets. The result is True
    ''' if either set had a match.
    ''' </summary>
    Public Function DeleteScrip(ByVal ScripCode As String, ByVal Groupname As String) As Boolean
        Dim dRows1(), dRows2() As DataRow
        Dim Success As Boolean = False
        Dim FilterString As String = ""
        Try
            FilterString = "GroupName ='" & Groupname & "' AND ScripCode='" & ScripCode & "'"
            FilterString += " AND ClientCode='" & g_OrderRequestCode & "'"
            dRows1 = GetDataRow(g_DSGroupDetails, FilterString, "")
            If dRows1.GetUpperBound(0) >= 0 Then
                g_DSGroupDetails.Tables(0).Rows.Remove(dRows1(0))
                Success = True
            End If
            dRows2 = GetDataRow(g_DSUserDefineDetail, FilterString, "")
            If dRows2.GetUpperBound(0) >= 0 Then
                g_DSUserDefineDetail.Tables(0).Rows.Remove(dRows2(0))
                Success = True
            End If
            Return Success
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Upsert keyed by client code and group name. A matching entry is replaced in place and a new
    ''' one is appended. For example, the list [A(c1,G1), B(c1,G2)] with a setting for (c1,G2)
    ''' becomes [A, new], and a setting for (c2,G1) gives [A, B, new].
    ''' </summary>
    Public Function SetMWGridSetting(ByVal ObjGridSetting As CMWGridSetting) As Boolean
        Dim ArrList As New ArrayList
        Dim ArrListToSave As New ArrayList
        Dim ObjMWGridSetting As New CMWGridSetting
        Dim Exist As Boolean = False
        Try
            ' When the file is missing or cannot be deserialized, the loop is skipped and the file
            ' is rewritten holding only the new entry.
            If ReadBinaryFile(MWGridSetting, ArrList) = True Then
                For i As Integer = 0 To ArrList.Count - 1
                    ObjMWGridSetting = ArrList(i)
                    If ObjMWGridSetting.ClientCode = ObjGridSetting.ClientCode And ObjMWGridSetting.GroupName = ObjGridSetting.GroupName Then
                        ArrListToSave.Add(ObjGridSetting)
                        Exist = True
                    Else
                        ArrListToSave.Add(ObjMWGridSetting)
                    End If
                Next
            End If
            If Exist = False Then
                ArrListToSave.Add(ObjGridSetting)
            End If
            ' Serialize2File rethrows its errors, so a failed write reaches the Catch below and
            ' gives False.
            Serialize2File(ArrListToSave, MWGridSetting)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same upsert as SetMWGridSetting, but keyed only by client code, in the general-settings
    ''' file.
    ''' </summary>
    Public Function SetGeneralSetting(ByVal objGenSetting As SaveGeneralSetting) As Boolean
        Dim ArrList As New ArrayList
        Dim ArrListToSave As New ArrayList
        Dim ObjGeneralSetting As New SaveGeneralSetting
        Dim Exist As Boolean = False
        Try
            If ReadBinaryFile(g_GeneralSetting, ArrList) = True Then
                For i As Int16 = 0 To ArrList.Count - 1
                    ObjGeneralSetting = ArrList(i)
                    If ObjGeneralSetting.ClientCode = objGenSetting.ClientCode Then
                        ArrListToSave.Add(objGenSetting)
                        Exist = True
                    Else
                        ArrListToSave.Add(ObjGeneralSetting)
                    End If
                Next
            End If
            If Exist = False Then
                ArrListToSave.Add(objGenSetting)
            End If
            Serialize2File(ArrListToSave, g_GeneralSetting)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Matches on the current g_OrderRequestCode, not on a parameter. Returns Nothing when the file
    ''' is absent, has no match, or fails to read.
    ''' </summary>
    Public Function GetMWGridSetting(ByVal GroupName As String) As CMWGridSetting
        Dim ArrList As New ArrayList
        Dim ObjMWGridSetting As New CMWGridSetting
        Try
            If ReadBinaryFile(MWGridSetting, ArrList) = False Then Return Nothing
            For Each ObjMWGridSetting In ArrList
                If ObjMWGridSetting.ClientCode = g_OrderRequestCode And ObjMWGridSetting.GroupName = GroupName Then
                    Return ObjMWGridSetting
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the stored entry whose client code and window type both match, or Nothing.
    ''' </summary>
    Public Function getReportWinSetting(ByVal ClientCode As String, ByVal oReportWinType As ReportWinType) As ReportWinSetting
        Dim ArrList As New ArrayList
        Dim ReportSetting As New ReportWinSetting
        Try
            If ReadBinaryFile(g_sReportWinSetting, ArrList) = False Then Return Nothing
            For Each ReportSetting In ArrList
                If ReportSetting.ClientCode = ClientCode And ReportSetting.ReportWin = oReportWinType Then
                    Return ReportSetting
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Upsert keyed by client code and report window type. Because Return False sits after the Try,
    ''' False means only that an exception was caught.
    ''' </summary>
    Public Function setReportWinSetting(ByVal ReportSetting As ReportWinSetting) As Boolean
        Dim ArrList As New ArrayList
        Dim ArrListtoSave As New ArrayList
        Dim Exist As Boolean = False
        Dim i As Integer
        Dim ObjReportWin As New ReportWinSetting
        Try
            If ReadBinaryFile(g_sReportWinSetting, ArrList) = True Then
                For i = 0 To ArrList.Count - 1
                    ObjReportWin = ArrList(i)
                    If ObjReportWin.ClientCode = ReportSetting.ClientCode And (ObjReportWin.ReportWin = ReportSetting.ReportWin) Then
                        ArrListtoSave.Add(ReportSetting)
                        Exist = True
                    Else
                        ArrListtoSave.Add(ObjReportWin)
                    End If
                Next
            End If
            If Exist = False Then
                ArrListtoSave.Add(ReportSetting)
            End If
            Serialize2File(ArrListtoSave, g_sReportWinSetting)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads the column-position file and returns the entry for the given client and form, or
    ''' Nothing.
    ''' </summary>
    Public Function getotherGridSetting(ByVal ClientCode As String, ByVal oWinType As MarketAnalysisFormName) As OtherGridSetting
        Dim ArrList As New ArrayList
        Dim ReportSetting As New OtherGridSetting
        Try
            If ReadBinaryFile(g_gridcolPositions, ArrList) = False Then Return Nothing
            For Each ReportSetting In ArrList
                If ReportSetting.ClientCode = ClientCode And ReportSetting.FormName = oWinType Then
                    Return ReportSetting
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Upsert into the column-position file keyed by client code and form name, in the same way as
    ''' setReportWinSetting.
    ''' </summary>
    Public Function SetotherGridSetting(ByVal GridColSetting As OtherGridSetting) As Boolean
        Dim ArrList As New ArrayList
        Dim ArrListtoSave As New ArrayList
        Dim Exist As Boolean = False
        Dim i As Integer
        Dim ObjReportWin As New OtherGridSetting
        Try
            If ReadBinaryFile(g_gridcolPositions, ArrList) = True Then
                For i = 0 To ArrList.Count - 1
                    ObjReportWin = ArrList(i)
                    If ObjReportWin.ClientCode = GridColSetting.ClientCode And (ObjReportWin.FormName = GridColSetting.FormName) Then
                        ArrListtoSave.Add(GridColSetting)
                        Exist = True
                    Else
                        ArrListtoSave.Add(ObjReportWin)
                    End If
                Next
            End If
            If Exist = False Then
                ArrListtoSave.Add(GridColSetting)
            End If
            Serialize2File(ArrListtoSave, g_gridcolPositions)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Stores one column name and value pair for the current client and form. It replaces that
    ''' client's whole entry for the form, so an earlier column stored for the same form is
    ''' overwritten. No return type is declared and the setter's result is dropped.
    ''' </summary>
    Public Function SaveSMarketAnalSetting(ByVal p_sWindow As MarketAnalysisFormName, ByVal p_sColName As String, ByVal p_ColValue As String)
        Try
            SetotherGridSetting(New OtherGridSetting With {.ClientCode = g_OrderRequestCode, .FormName = p_sWindow, _
                                     .columnName = p_sColName, _
                                     .ColumnValues = p_ColValue})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' A read that throws (for example, an item that is not a SaveGeneralSetting) is logged and the
    ''' file is deleted, so the next SetGeneralSetting starts a fresh list.
    ''' </summary>
    Public Function GetGenralSetting(ByVal sClientCode As String) As SaveGeneralSetting
        Dim ArrList As New ArrayList
        Dim ObjGeneralSetting As New SaveGeneralSetting
        Try
            If ReadBinaryFile(g_GeneralSetting, ArrList) = False Then Return Nothing
            For Each ObjGeneralSetting In ArrList
                If ObjGeneralSetting.ClientCode = sClientCode Then
                    Return ObjGeneralSetting
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            If File.Exists(g_GeneralSetting) = True Then File.Delete(g_GeneralSetting)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a default grid setting from the GeneralMWSetting values, with column headers and
    ''' resizing on and row headers and lines off. Nothing is read from or written to disk.
    ''' </summary>
    Public Function getMWDefaultGridSetting(ByVal DefaultColumnName As String) As CMWGridSetting
        Try
            Return New CMWGridSetting With {.ColHeader = True, _
                 .ColLine = False, _
                 .ColumnResize = True, _
                 .GridBColor = GeneralMWSetting.GridBColor, _
                 .GridAlterColor = GeneralMWSetting.GridAlterColor, _
                 .GridFcolor = GeneralMWSetting.GridFcolor, _
                 .GridFont = GeneralMWSetting.GridFont, _
                 .HeaderBColor = GeneralMWSetting.HeaderBColor,
                 .HeaderFColor = GeneralMWSetting.HeaderFColor,
                 .HeaderFont = GeneralMWSetting.HeaderFont,
                 .RowHeader = False, _
                 .RowLine = False, _
                 .ColumnName = GeneralMWSetting.ColumnName, _
                 .Col = GeneralMWSetting.ColVisible, _
                 .ColWidth = GeneralMWSetting.ColWidth}
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Replaces every stored window entry of the current client with the ones in ObjMW and keeps
    ''' the other clients' entries ahead of them. For example, [c1 w1, c2 w1, c1 w2] with ObjMW [x],
    ''' for client c1, becomes [c2 w1, x].
    ''' </summary>
    Public Function setMWPosition(ByVal ObjMW As ArrayList) As Boolean
        Dim ArrList As New ArrayList
        Dim ArrListToSave As New ArrayList
        Dim i As Integer = 0
        Dim ObjMarketWatchWindow As New MarketWatchWindow
        Try
            ' The result is ignored on purpose: a missing or unreadable file leaves ArrList empty,
            ' so only the new entries get written.
            ReadBinaryFile(g_MWPosition, ArrList)
            For i = 0 To ArrList.Count - 1
                ObjMarketWatchWindow = ArrList(i)
                If ObjMarketWatchWindow.ClientCode <> g_OrderRequestCode Then
                    ArrListToSave.Add(ArrList(i))
                End If
            Next
            For i = 0 To ObjMW.Count - 1
                ArrListToSave.Add(ObjMW(i))
            Next
            Serialize2File(ArrListToSave, g_MWPosition)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Always returns a list, empty when nothing is stored for the current client.
    ''' </summary>
    Public Function getMWPosition() As ArrayList
        Dim ArrList As New ArrayList
        Dim ObjMW As MarketWatchWindow
        Dim ArrListtoReturn As New ArrayList
        Try
            If ReadBinaryFile(g_MWPosition, ArrList) = False Then Return ArrListtoReturn
            For i As Integer = 0 To ArrList.Count - 1
                ObjMW = ArrList(i)
                If ObjMW.ClientCode = g_OrderRequestCode Then
                    ArrListtoReturn.Add(ObjMW)
                End If
            Next
            Return ArrListtoReturn
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' An unreadable position file is deleted, so later reads start from an empty list.
            If File.Exists(g_MWPosition) = True Then File.Delete(g_MWPosition)
            Return ArrListtoReturn
        End Try
    End Function

    ' news statuses including excluded items ids arr
    Public Function setNewsReadStatus(ByVal ObjMW As ArrayList) As Boolean
        Try
            Serialize2File(ObjMW, g_NewsStatus)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function
    ' news ids
    Public Function setNewsIds(ByVal ObjMW As ArrayList) As Boolean
        Try
            Serialize2File(ObjMW, g_NewsIds)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function
    ' news statuses, including excluded items ids arr
    Public Function getNewsReadStatus() As ArrayList
        Dim ArrList As New ArrayList
        Try
            ReadBinaryFile(g_NewsStatus, ArrList)
            Return ArrList
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            If File.Exists(g_NewsStatus) = True Then File.Delete(g_NewsStatus)
            Return ArrList
        End Try
    End Function
    ' news ids
    Public Function getUniQueIds() As ArrayList
        Dim ArrList As New ArrayList
        Try
            ReadBinaryFile(g_NewsIds, ArrList)
            Return ArrList
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            If File.Exists(g_NewsIds) = True Then File.Delete(g_NewsIds)
            Return ArrList
        End Try
    End Function
    ''' <summary>
    ''' ToSerialize ArrayList
    ''' </summary>
    Public Sub Serialize2File(ByVal ArrList As ArrayList, ByVal FileName As String)
        ' The list is written to a temporary file first, so a failed save leaves the old file as
        ' it was. Errors are logged and passed on to the caller, so a caller that returns True
        ' afterwards has written the file.
        Dim fs As System.IO.FileStream
        Try
            ' The file may live in a folder (Settings) that a fresh install does not have yet.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(FileName))
            ' The temporary name is the target plus ".tmp", so "Indices" is written as
            ' "Indices.tmp" and then swapped in by MyFileIO.ReplaceFile.
            fs = System.IO.File.Create(FileName & ".tmp")
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            bf.Serialize(fs, ArrList)
            fs.Close()
            ' Setting fs to Nothing after a clean close makes the Finally close the stream only
            ' when serialization failed midway.
            fs = Nothing
            MyFileIO.ReplaceFile(FileName & ".tmp", FileName)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Throw
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' To get ArrayList
    ''' </summary>
    Private Function ReadBinaryFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean
        If File.Exists(sFile) Then
            ' The stream is opened outside the Try, for reading only. A failure to open an existing
            ' file therefore propagates to the caller instead of returning False.
            Dim fs As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Try
                Dim bf As New BinaryFormatter
                ' The deserialized object is assigned to an ArrayList. A file holding another type
                ' fails here and is reported as False.
                ArrList = bf.Deserialize(fs)
                fs.Close()
                Return True
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
                fs.Close()
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' ToSerialize Hashtable
    ''' </summary>
    Public Sub SerializeHash2File(ByVal HashTbl As Hashtable, ByVal FileName As String)
        Dim fs As System.IO.FileStream
        Try
            ' The file may live in a folder (Settings) that a fresh install does not have yet.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(FileName))
            fs = System.IO.File.Create(FileName & ".tmp")
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            bf.Serialize(fs, HashTbl)
            fs.Close()
            fs = Nothing
            MyFileIO.ReplaceFile(FileName & ".tmp", FileName)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' To get Hash table
    ''' </summary>
    Public Function ReadBinaryHashFile(ByVal sFile As String, ByRef HashTbl As Hashtable) As Boolean
        If File.Exists(sFile) Then
            Dim fs As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Try
                Dim bf As New BinaryFormatter
                HashTbl = bf.Deserialize(fs)
                fs.Close()
                Return True
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
                fs.Close()
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the saved window set of the current client, or a new empty SaveAllOtherWindow when
    ''' the file is missing or holds no entry for that client.
    ''' </summary>
    Public Function getOtherWinPosition() As SaveAllOtherWindow
        Dim ArrList As New ArrayList
        Dim ObjList As New ArrayList
        Dim ObjWinList As New ArrayList
        Dim ObjSaveAllWindow As New SaveAllOtherWindow ' for old compatibility in case g_OtherWinPosition  has value of WinList
        Try
            If ReadBinaryFile(g_OtherWinPosition, ArrList) = False Then Return ObjSaveAllWindow
            For i As Integer = 0 To ArrList.Count - 1
                ObjSaveAllWindow = ArrList(i)
                If ObjSaveAllWindow.ClientCode = g_OrderRequestCode Then
                    Return ObjSaveAllWindow
                End If
            Next
            Return New SaveAllOtherWindow
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' The file is deleted after a failed read, so the next setOtherWinPosition writes a
            ' fresh list.
            My.Computer.FileSystem.DeleteFile(g_OtherWinPosition)
            Return ObjSaveAllWindow
        End Try
    End Function
    ''' <summary>
    ''' Drops any entry of the current client and appends objListOfWindow at the end, so each client
    ''' has at most one entry after the write.
    ''' </summary>
    Public Function setOtherWinPosition(ByVal objListOfWindow As SaveAllOtherWindow) As Boolean
        Dim ArrList As New ArrayList
        Dim ArrListtoSave As New ArrayList
        Dim ObjSaveAllWindow As New SaveAllOtherWindow
        Try
            ReadBinaryFile(g_OtherWinPosition, ArrList)
            For i As Integer = 0 To ArrList.Count - 1
                ObjSaveAllWindow = ArrList(i)
                If ObjSaveAllWindow.ClientCode <> g_OrderRequestCode Then
                    ArrListtoSave.Add(ArrList(i))
                End If
            Next
            ArrListtoSave.Add(objListOfWindow)
            Serialize2File(ArrListtoSave, g_OtherWinPosition)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' The array is wrapped in a one-element ArrayList so that it can go through the shared
    ''' Serialize2File.
    ''' </summary>
    Public Function SaveIndices(ByVal SelectedIndices As String(,)) As Boolean
        Dim ArrList As New ArrayList
        Try
            ArrList.Add(SelectedIndices)
            Serialize2File(ArrList, INDICESSETTING)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns the stored index array. When no file can be read, it builds a two-row default from
    ''' g_HashIndexId, saves it, and returns it.
    ''' </summary>
    Public Function GetIndices() As String(,)
        Dim ArrList As New ArrayList
        ' New String(-1, -1) {} is an array of zero length in both dimensions, returned when the
        ' stored list is empty.
        Dim ArrSelectedIndex(,) As String = New String(-1, -1) {}
        Try
            If ReadBinaryFile(INDICESSETTING, ArrList) = True Then
                If ArrList.Count > 0 Then
                    Return ArrList(0)
                Else
                    Return ArrSelectedIndex
                End If
            Else
                Dim objIndexMasterHash As New IndexMasterHash
                objIndexMasterHash = g_HashIndexId.Item("0")
                'Case 0
                ReDim ArrSelectedIndex(1, 3)
                ArrSelectedIndex(0, 0) = "0" + "-" + "0"
                ArrSelectedIndex(0, 1) = objIndexMasterHash.IndexName.ToString
                ArrSelectedIndex(0, 2) = objIndexMasterHash.IndexId.ToString
                ArrSelectedIndex(0, 3) = objIndexMasterHash.ScripCode.ToString

                objIndexMasterHash = New IndexMasterHash
                objIndexMasterHash = g_HashIndexId.Item("8")
                'Case 8
                ArrSelectedIndex(1, 0) = "8" + "-" + "0"
                ArrSelectedIndex(1, 1) = objIndexMasterHash.IndexName.ToString
                ArrSelectedIndex(1, 2) = objIndexMasterHash.IndexId.ToString
                ArrSelectedIndex(1, 3) = objIndexMasterHash.ScripCode.ToString
                ' SaveIndices catches its own errors and returns False, so a failed save does not
                ' stop this method.
                SaveIndices(ArrSelectedIndex)
                ' The file is read back so the caller gets what was stored. If the save failed,
                ' the read fails too and the locally built array is returned.
                If ReadBinaryFile(INDICESSETTING, ArrList) = True Then
                    If ArrList.Count > 0 Then
                        Return ArrList(0)
                    Else
                        Return ArrSelectedIndex
                    End If
                End If
                Return ArrSelectedIndex
            End If
        Catch ex As Exception
            ' On any error the array is returned as it stands at that point.
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ArrSelectedIndex
        End Try
    End Function
End Module
