' Maintains the client's scheme groups in shared DataSets and persists per-client window and grid
' settings in binary files under the startup folder. Group and scheme lookups build DataTable
' filter strings scoped to g_OrderRequestCode, doubling single quotes in user-supplied names. Each
' settings setter reads the whole list for all clients through ReadBinaryFile, keeps the other
' entries, replaces or appends the caller's entry and writes everything back with Serialize2File.
' The getters return the first entry whose key matches. Failures are logged with ErrorLog and
' turned into False, Nothing or an empty result rather than thrown.
Option Explicit On

Imports System.IO

Module GroupHandler

    ''' <summary>
    ''' The path has no extension and names one file shared by all clients; it holds an ArrayList of
    ''' CMWGridSetting entries keyed by ClientCode and GroupName.
    ''' </summary>
    Private MWGridSetting As String = Application.StartupPath & "\MWGridSettingMF"
    ''' <summary>
    ''' Holds a one-element ArrayList whose only item is the two-dimensional indices array, written
    ''' by SaveIndices and read by GetIndices.
    ''' </summary>
    Private INDICESSETTING As String = Application.StartupPath & "\Indices"

    Public Function AddGroup(ByVal GroupName As String, ByVal Description As String, ByVal Scope As String) As Boolean

        Try
            ' The user-defined group is registered first. The in-memory master table is then
            ' brought up to date separately.
            AddNewUserDefineGroup(GroupName, Scope)
            ' When the master DataSet has no tables yet, it is pointed at the user-defined group
            ' DataSet, so both names refer to the same DataSet. Otherwise a row is added with
            ' header ID 0 and no XML write.
            If g_DSGroupMaster.Tables.Count <= 0 Then
                g_DSGroupMaster = g_DSUserDefineGroupMasterMF

            Else
                AddGroupInDS(g_DSGroupMaster, 0, GroupName, Scope, False)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one row to the first table of DS, stamped with the current client code and GetDate().
    ''' It returns False on any exception.
    ''' </summary>
    Public Function AddGroupInDS(ByRef DS As DataSet, ByVal HeaderID As String, ByVal GroupName As String, ByVal Scope As String, ByVal bUserDefineGroup As Boolean) As Boolean
        Try
            Dim drNewRow As DataRow

            drNewRow = DS.Tables(0).NewRow()

            drNewRow("headerID") = HeaderID
            drNewRow("GroupName") = GroupName
            drNewRow("ClientCode") = g_OrderRequestCode
            drNewRow("CreateDate") = GetDate()
            drNewRow("Scope") = Scope

            DS.Tables(0).Rows.Add(drNewRow)

            ' AcceptChanges runs on the group master table, not on DS. The new row is committed
            ' here only when DS is that same DataSet.
            g_DSGroupMaster.Tables(0).AcceptChanges()

            ' Only user-defined groups are written to the group master store; AddGroup passes
            ' False, so its rows stay in memory.
            If bUserDefineGroup = True Then
                MyXMLHandler.WriteInGroupMaster(DS)
            End If
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when no matching group exists or the lookup fails, 1 when the group belongs to the
    ''' current client, and 2 when it is a shared group stored under ClientCode 'ALL'.
    ''' </summary>
    Public Function GroupExists(ByVal GroupName As String) As Short

        Try
            Dim FilterCondition As String

            ' Single quotes are doubled so the name survives the filter syntax. For example, Top
            ' 'A' becomes GroupName='Top ''A'''.
            FilterCondition = "GroupName='" & Replace(GroupName, "'", "''") & "'"

            FilterCondition = FilterCondition & " AND (ClientCode='" & g_OrderRequestCode & "'"

            FilterCondition = FilterCondition & " OR ClientCode='ALL')"

            Dim RowArr() As DataRow = GetDataRow(g_DSGroupMaster, FilterCondition)

            ' Only the first matching row decides the result. If both a client row and an 'ALL'
            ' row exist, the answer depends on the order GetDataRow returns them in.
            If RowArr.GetUpperBound(0) >= 0 Then

                ' Both sides are upper-cased, so 'all', 'All' and 'ALL' are all treated as the
                ' shared marker.
                If RowArr(0).Item("ClientCode").ToString.ToUpper() = "All".ToUpper Then
                    Return 2
                Else

                    Return 1

                End If

            Else

                Return 0

            End If

        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString)

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Builds a comma-separated list of each distinct scheme in the group for the current client,
    ''' with each scheme followed by its quoted scrip and exchange. For example, rows S1/X/N and
    ''' S2/Y/B give S1,'X|N',S2,'Y|B'.
    ''' </summary>
    Public Function GetSchemeDetailsForGroup(ByVal GroupName As String, ByVal ExisingScheme As String) As String

        Dim Rows() As DataRow = New DataRow() {}
        Dim SCRIPCODE As String = ""

        Try

            Dim Fiterstring As String
            Fiterstring = "(ClientCode = '" & g_OrderRequestCode & "' AND GroupName = '" & Replace(GroupName, "'", "''") & "')"

            ' The leading comma lets the duplicate test below search for ",code," even for the
            ' first scheme.
            SCRIPCODE = ","
            Rows = GetDataRow(g_DSUserDefineDetailMF, Fiterstring)

            For i As Integer = 0 To Rows.GetUpperBound(0)
                ' A SchemeCode already present is skipped, so repeated detail rows contribute only
                ' once.
                If SCRIPCODE.IndexOf("," & Rows(i).Item("SchemeCode") & ",") >= 0 Then
                Else
                    SCRIPCODE = SCRIPCODE & Rows(i).Item("SchemeCode") & ","
                    SCRIPCODE = SCRIPCODE & "'" & Rows(i).Item("ScripCode").ToString.Trim & "|" & Rows(i).Item("Exch").ToString.Trim & "',"
                End If
            Next

            ' A length above 1 means at least one scheme was appended. For example, ",S1,'X|N',"
            ' becomes "S1,'X|N'" once Substring drops the first and last characters. With no rows
            ' the bare "," becomes an empty string.
            If Trim(SCRIPCODE).Length > 1 Then
                SCRIPCODE = SCRIPCODE.Substring(1, SCRIPCODE.Length - 2)
            Else
                SCRIPCODE = ""
            End If

            Return SCRIPCODE

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return SCRIPCODE
    End Function

    Public Function AddScheme(ByVal SchemeCode As String, ByVal GroupName As String) As Boolean
        Try

            ' Returns True whenever AddSchemeInUserDefineGroup does not throw; no result from that
            ' call is checked.
            AddSchemeInUserDefineGroup(GroupName, SchemeCode)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the Boolean result is returned as Object. The row is only
    ''' added in memory, with no AcceptChanges and no write to disk.
    ''' </summary>
    Public Function AddShemeInDS(ByRef DS As DataSet, ByVal GroupName As String, ByVal SchemeCode As String)
        Try
            Dim drNewRow As DataRow


            drNewRow = DS.Tables(0).NewRow()

            drNewRow("ClientCode") = g_OrderRequestCode
            drNewRow("GroupName") = GroupName
            drNewRow("SchemeCode") = SchemeCode
            drNewRow("AddDate") = GetDate()

            DS.Tables(0).Rows.Add(drNewRow)

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    Public Function SaveMWSchemes(ByVal SchemeCds1 As ArrayList) As Boolean

        Try
            'For the Make the txt file it make the String like 'SC1','SC2','SC3'.. or 'SC1','SC2',... ect
            Dim strMW As String = ""
            Dim P As Integer
            For P = 0 To SchemeCds1.Count - 1
                ' Each element must be a string containing at least one comma. Its first two
                ' comma-separated parts are joined with no separator, so "SC1,NSE" becomes
                ' 'SC1NSE'. An element without a comma makes the index 1 lookup throw, and the
                ' function then returns False.
                strMW = strMW & "'" & SchemeCds1(P).ToString.Split(",")(0) & SchemeCds1(P).ToString.Split(",")(1) & "',"
            Next
            ' Drops the trailing comma. An empty list leaves strMW empty, so Mid receives a length
            ' of -1, throws, and the function returns False without saving.
            strMW = Mid(strMW, 1, strMW.Length - 1)


            ' The saved text takes the form client|'SC1NSE','SC2BSE', so a reader can split off
            ' the client code at the first pipe.
            strMW = g_OrderRequestCode & "|" & strMW
            'make path
            Dim sfile As String = Application.StartupPath & "\UserDefineSchemeDetailsMF.txt"
            'save with encry
            MySecurity.SaveEncryptedStringToDisk(strMW, sfile)

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes at most one matching row from each of the two detail DataSets. It returns True if
    ''' either removal happened. Nothing is written to disk here.
    ''' </summary>
    Public Function DeleteScheme(ByVal SchemeCode As String, ByVal Groupname As String) As Boolean

        Dim dr() As DataRow
        Dim dr1() As DataRow
        Dim bUpdate As Boolean = False
        Dim FilterExpression As String = ""

        Try
            FilterExpression = "GroupName ='" & Replace(Groupname, "'", "''") & "' AND SchemeCode='" & Replace(SchemeCode, "'", "''") & "'"

            FilterExpression = FilterExpression & " AND ClientCode='" & g_OrderRequestCode & "'"

            dr = GetDataRow(g_DSGroupDetailsMF, FilterExpression)

            If dr.GetUpperBound(0) >= 0 Then
                ' Rows.Remove takes the row out of the table immediately instead of marking it
                ' Deleted, so no pending deletion remains for a later update.
                g_DSGroupDetailsMF.Tables(0).Rows.Remove(dr(0))
                bUpdate = True
            End If


            dr1 = GetDataRow(g_DSUserDefineDetailMF, FilterExpression)


            If dr1.GetUpperBound(0) >= 0 Then
                g_DSUserDefineDetailMF.Tables(0).Rows.Remove(dr1(0))
                bUpdate = True
            End If

            Return bUpdate

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function


    ' Save the Grid setting
    Public Function SetMWGridSetting(ByVal ObjGridSetting As CMWGridSetting) As Boolean
        Dim ArrMWGridSetting As New ArrayList
        Dim arr1 As New ArrayList
        Dim Grdsetting As New CMWGridSetting
        Dim IsAlreadyExisting As Boolean = False

        Try


            ' When the file is missing or unreadable the loop is skipped, so the file is rewritten
            ' with only the new entry and the entries of other clients and groups are lost.
            If ReadBinaryFile(MWGridSetting, ArrMWGridSetting) = True Then

                For i As Integer = 0 To ArrMWGridSetting.Count - 1
                    Grdsetting = ArrMWGridSetting(i)
                    ' The key is ClientCode plus GroupName. A matching entry is replaced in its
                    ' original position, so the order of the other entries is preserved.
                    If Grdsetting.ClientCode = ObjGridSetting.ClientCode And Grdsetting.GroupName = ObjGridSetting.GroupName Then
                        arr1.Add(ObjGridSetting)
                        IsAlreadyExisting = True
                    Else
                        arr1.Add(Grdsetting)
                    End If
                Next
            End If

            If IsAlreadyExisting = False Then
                arr1.Add(ObjGridSetting)
            End If

            ' Serialize2File logs and absorbs its own write errors, so a return of True means the
            ' list was built, not that it reached disk.
            Serialize2File(arr1, MWGridSetting)

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try

    End Function
    ' Save the general setting
    Public Function SetGeneralSetting(ByVal objGenSetting As SaveGeneralSetting) As Boolean

        Dim ArrGenralSetting As New ArrayList
        Dim arr1 As New ArrayList
        Dim SavegenSetting As New SaveGeneralSetting
        Dim IsAlreadyExisting As Boolean = False

        Try


            If ReadBinaryFile(g_GeneralSetting, ArrGenralSetting) = True Then

                ' The Int16 counter limits the list: with more than 32768 entries, Count - 1 no
                ' longer fits in Int16 and the conversion throws, so the function returns False.
                For i As Int16 = 0 To ArrGenralSetting.Count - 1
                    SavegenSetting = ArrGenralSetting(i)
                    ' Settings are keyed by ClientCode alone, so each client has exactly one
                    ' general-settings entry after a save.
                    If SavegenSetting.ClientCode = objGenSetting.ClientCode Then
                        arr1.Add(objGenSetting)
                        IsAlreadyExisting = True
                    Else
                        arr1.Add(SavegenSetting)
                    End If
                Next
            End If

            If IsAlreadyExisting = False Then
                arr1.Add(objGenSetting)
            End If

            Serialize2File(arr1, g_GeneralSetting)

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try


    End Function
    Public Function GetMWGridSetting(ByVal GroupName As String) As CMWGridSetting
        Dim arr As New ArrayList

        Dim objMWGridSetting As New CMWGridSetting

        Try


            If Not ReadBinaryFile(MWGridSetting, arr) Then
                Return Nothing
            Else
                ' Using the declared variable as the loop variable casts each element to
                ' CMWGridSetting. An element of another type throws, and the function then returns
                ' Nothing.
                For Each objMWGridSetting In arr

                    ' Matches the current session's client code, not a parameter. A caller can get
                    ' only its own grid layout for the named group.
                    If objMWGridSetting.ClientCode = g_OrderRequestCode And
                   objMWGridSetting.GroupName = GroupName Then
                        Return objMWGridSetting
                    End If

                Next

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike the grid lookup, this one takes the client code from the caller, so it can read
    ''' another client's report-window layout.
    ''' </summary>
    Public Function getReportWinSetting(ByVal ClientCode As String, ByVal oReportWinType As ReportWinType) As ReportWinSetting
        Dim arrWinSetting As New ArrayList
        Dim objWinSetting As New ReportWinSetting
        Try


            If Not ReadBinaryFile(g_sReportWinSetting, arrWinSetting) Then
                Return Nothing
            Else
                For Each objWinSetting In arrWinSetting

                    If objWinSetting.ClientCode = ClientCode And
                   objWinSetting.ReportWin = oReportWinType Then
                        Return objWinSetting
                    End If

                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return Nothing
    End Function

    Public Function setReportWinSetting(ByVal ReportSetting As ReportWinSetting) As Boolean
        Dim ArrWinSeting As New ArrayList
        Dim arr1 As New ArrayList
        Dim IsAlreadyExisting As Boolean = False
        Dim i As Integer
        Dim ObjWin As New ReportWinSetting
        Try

            If ReadBinaryFile(g_sReportWinSetting, ArrWinSeting) = True Then
                For i = 0 To ArrWinSeting.Count - 1
                    ObjWin = ArrWinSeting(i)
                    ' The key is ClientCode plus report-window type. Each client keeps one entry
                    ' per report window.
                    If ObjWin.ClientCode = ReportSetting.ClientCode And ObjWin.ReportWin = ReportSetting.ReportWin Then
                        arr1.Add(ReportSetting)
                        IsAlreadyExisting = True
                    Else
                        arr1.Add(ObjWin)
                    End If
                Next
            End If

            If IsAlreadyExisting = False Then
                arr1.Add(ReportSetting)
            End If

            Serialize2File(arr1, g_sReportWinSetting)

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function


    Public Function GetGenralSetting(ByVal sClientCode As String) As SaveGeneralSetting

        Dim arrGenralSetting As ArrayList = New ArrayList
        Dim ObjGeneralSetting As New SaveGeneralSetting
        Try

            ' A missing file gives Nothing, and so does a file that fails to deserialize, because
            ' ReadBinaryFile reports that as False instead of throwing.
            If Not ReadBinaryFile(g_GeneralSetting, arrGenralSetting) Then
                Return Nothing
            Else

                For Each ObjGeneralSetting In arrGenralSetting

                    If ObjGeneralSetting.ClientCode = sClientCode Then
                        Return ObjGeneralSetting
                    End If

                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            ' This branch runs for errors raised inside the loop, such as an element that is not a
            ' SaveGeneralSetting. The file is deleted so the next read starts from defaults
            ' instead of failing again.
            If System.IO.File.Exists(g_GeneralSetting) Then
                System.IO.File.Delete(g_GeneralSetting)
            End If
        End Try


        Return Nothing
    End Function
    Public Function getMWDefaultGridSetting(ByVal DefaultColumnName As String) As CMWGridSetting
        Try


            Dim objGridSetting As New CMWGridSetting

            ' The fixed values show the column header and allow column resizing, while the row
            ' header and the row and column lines are hidden. Colours, fonts and column layout
            ' come from GeneralMWSetting.
            objGridSetting.ColHeader = True
            objGridSetting.ColLine = False
            objGridSetting.ColumnResize = True
            objGridSetting.GridBColor = GeneralMWSetting.GridBColor
            objGridSetting.GridAlterColor = GeneralMWSetting.GridAlterColor
            objGridSetting.GridFcolor = GeneralMWSetting.GridFcolor
            objGridSetting.GridFont = GeneralMWSetting.GridFont
            objGridSetting.HeaderBColor = GeneralMWSetting.HeaderBColor
            objGridSetting.HeaderFColor = GeneralMWSetting.HeaderFColor
            objGridSetting.HeaderFont = GeneralMWSetting.HeaderFont
            objGridSetting.RowHeader = False
            objGridSetting.RowLine = False
            objGridSetting.ColumnName = GeneralMWSetting.ColumnName
            objGridSetting.Col = GeneralMWSetting.ColVisible
            objGridSetting.ColWidth = GeneralMWSetting.ColWidth

            Return objGridSetting
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function
    Public Function setMWPosition(ByVal ObjMW As ArrayList) As Boolean
        Dim ObjMW1 As New ArrayList
        Dim i As Integer = 0
        Dim ArrlstMW As New ArrayList
        Dim M As New MarketWatchWindow
        Try


            ' The read result is ignored; on a missing or unreadable file ObjMW1 stays empty and
            ' only the new windows are saved.
            ReadBinaryFile(g_MWPosition, ObjMW1)
            For i = 0 To ObjMW1.Count - 1

                M = CType(ObjMW1(i), MarketWatchWindow)
                ' Entries of other clients are kept first and the caller's list is appended
                ' afterwards. The current client's positions are replaced as a whole, and an empty
                ' ObjMW clears them.
                If Not M.ClientCode = g_OrderRequestCode Then
                    ArrlstMW.Add(ObjMW1(i))
                End If
            Next
            For i = 0 To ObjMW.Count - 1
                ArrlstMW.Add(ObjMW(i))
            Next
            Serialize2File(ArrlstMW, g_MWPosition)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function
    Public Function getMWPosition() As ArrayList
        Dim i As Integer = 0
        Dim arrlst1 As New ArrayList
        Dim M As MarketWatchWindow
        Dim ArrListMW As New ArrayList

        Try
            ' Returns an empty list rather than Nothing, so callers can loop over the result
            ' without a null check.
            If Not ReadBinaryFile(g_MWPosition, arrlst1) Then
                Return ArrListMW
            Else

                For i = 0 To arrlst1.Count - 1
                    M = CType(arrlst1(i), MarketWatchWindow)
                    If M.ClientCode = g_OrderRequestCode Then
                        ArrListMW.Add(M)
                    End If
                Next i

                Return ArrListMW
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            ' A cast failure on a stored entry removes the position file, so the next save starts
            ' from an empty list.
            If System.IO.File.Exists(g_MWPosition) Then
                System.IO.File.Delete(g_MWPosition)
            End If

            Return ArrListMW
        End Try
    End Function
    Public Sub Serialize2File(ByVal ArrList As ArrayList, ByVal FileName As String)
        'Serialize the Arraylist Object into a binary file and save to defined File
        Dim FStreammwmain As FileStream = Nothing


        Try
            ' Serializing into a side file means a failure partway through leaves the existing
            ' settings file untouched. ReplaceFile runs only after the stream is fully written and
            ' closed.
            FStreammwmain = System.IO.File.Create(FileName & ".tmp")
            Dim BFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' Every element of the list must be serializable. Otherwise Serialize throws, the
            ' error is logged, and the .tmp file is left behind.
            BFormatter.Serialize(FStreammwmain, ArrList)
            FStreammwmain.Close()
            ' Clearing the reference after Close stops the Finally block from closing the stream a
            ' second time. Finally still closes it when Serialize throws.
            FStreammwmain = Nothing
            MyFileIO.ReplaceFile(FileName & ".tmp", FileName)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If FStreammwmain IsNot Nothing Then
                FStreammwmain.Close()
            End If
        End Try


    End Sub

    Private Function ReadBinaryFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean
        ' A missing file returns False without logging, which callers treat the same as an
        ' unreadable file.
        If System.IO.File.Exists(sFile) = True Then

            ' The stream is opened outside the Try. If the open fails, for example because another
            ' process holds the file without read sharing, the exception reaches the caller's own
            ' handler.
            Dim FStreammwmain As New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.Read)

            Try
                Dim Bformatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' Deserialize returns Object and the assignment casts it to ArrayList. A file
                ' holding another type throws here and returns False, leaving the caller's list
                ' unchanged.
                ArrList = Bformatter.Deserialize(FStreammwmain)
                FStreammwmain.Close()
                Return True
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
                FStreammwmain.Close()
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Public entry point so code outside this module can read any of these settings files with the
    ''' same rules.
    ''' </summary>
    Public Function ReadFromFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean
        Return ReadBinaryFile(sFile, ArrList)
    End Function


    Public Function getOtherWinPosition() As SaveAllOtherWindow
        Dim objlst As New ArrayList
        Dim arr, arr1 As New ArrayList
        Dim ListofWindow As New SaveAllOtherWindow
        Try
            ' A missing file gives a new empty SaveAllOtherWindow; an existing file with no entry
            ' for this client also gives a fresh one.
            If Not ReadBinaryFile(g_OtherWinPosition, objlst) Then
                Return ListofWindow
            Else
                For i As Integer = 0 To objlst.Count - 1
                    ListofWindow = objlst(i)
                    If ListofWindow.ClientCode = g_OrderRequestCode Then
                        Return ListofWindow
                    End If
                Next

                Return New SaveAllOtherWindow

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Deletes the position file after a read-loop failure so later calls do not keep
            ' failing on it.
            My.Computer.FileSystem.DeleteFile(g_OtherWinPosition)
        End Try
        Return ListofWindow


    End Function

    Public Function setOtherWinPosition(ByVal objListOfWindow As SaveAllOtherWindow) As Boolean

        Dim objlst As New ArrayList
        Dim arr, arr1 As New ArrayList
        Dim ListofWindow As New SaveAllOtherWindow

        Try


            ReadBinaryFile(g_OtherWinPosition, arr)

            For i As Integer = 0 To arr.Count - 1
                ListofWindow = arr(i)
                ' Every entry of the current client is dropped and exactly one new entry is
                ' appended, so each client has a single saved layout.
                If ListofWindow.ClientCode <> g_OrderRequestCode Then
                    arr1.Add(arr(i))
                End If
            Next
            arr1.Add(objListOfWindow)

            'SAVE THE ARRAYLIST OBJECT
            Serialize2File(arr1, g_OtherWinPosition)
            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    'Link Menu
    Public Function ReturnLinkMenu() As String()
        Dim arrlinkmenu As New ArrayList
        Dim ReturnLinkmenuarr As String() = New String() {}
        Try

            ' The relative name is resolved against the process's current directory, not
            ' Application.StartupPath like the other settings files.
            If Not ReadBinaryFile("LinkMenu", arrlinkmenu) = True Then
                Return ReturnLinkmenuarr
            Else
                ' ReDim with Count - 1 sizes the array exactly. An empty stored list gives an
                ' upper bound of -1, which is a zero-length array.
                ReDim ReturnLinkmenuarr(arrlinkmenu.Count - 1)
                For i As Integer = 0 To arrlinkmenu.Count - 1
                    ReturnLinkmenuarr(i) = arrlinkmenu(i)
                Next
            End If
            Return ReturnLinkmenuarr

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ReturnLinkmenuarr
        End Try
    End Function
    Public Function SaveIndices(ByVal SelectedIndices(,) As String) As Boolean
        Dim LstIndices As New ArrayList
        Try
            ' The two-dimensional array is wrapped as the only item of an ArrayList so the same
            ' serializer can store it. Each save replaces the previous selection.
            LstIndices.Add(SelectedIndices)

            Serialize2File(LstIndices, INDICESSETTING)

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try
    End Function

    Public Function GetIndices() As String(,)
        Dim LstIndices As New ArrayList
        Dim SelectedIndiceRtr(,) As String = {}

        Try

            If ReadBinaryFile(INDICESSETTING, LstIndices) Then
                If LstIndices.Count > 0 Then
                    ' Only the first item is read, matching the single item SaveIndices writes. A
                    ' missing or empty file yields an empty array instead of Nothing.
                    Return CType(LstIndices(0), String(,))
                Else
                    Return SelectedIndiceRtr
                End If
            Else
                Return SelectedIndiceRtr
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return SelectedIndiceRtr

        End Try

    End Function


End Module
