''' <summary>
''' Keeps the client's scrip groups in shared in-memory DataSets and saves per-client window and
''' grid settings to binary files in the application folder. Group and scrip changes go first to the
''' user-defined store and then to the global DataSets (`g_DSGroupMaster`, `g_DSGroupDetails`,
''' `g_DSUserDefineDetail`). Rows are filtered by group name and by `g_OrderRequestCode`, with 'ALL'
''' treated as shared. Each settings file holds one ArrayList that is read whole through
''' `ReadBinaryFile`. The caller's entry is replaced or appended, other clients' entries are kept,
''' and the list is rewritten through `Serialize2File`.
''' </summary>
Module GroupHandler
    ''' <summary>
    ''' Holds a list of `CMWGridSetting`, at most one per client code and group name pair, used by
    ''' `SetMWGridSetting` and `GetMWGridSetting`.
    ''' </summary>
    Private MWGridSetting As String = Application.StartupPath & "\MWGridSetting"
    ''' <summary>
    ''' Holds a one-element list whose only item is the two-dimensional string array passed to
    ''' `SaveIndices`.
    ''' </summary>
    Private INDICESSETTING As String = Application.StartupPath & "\Indices"
    ' Function to Add in the UserDefineGroup
    Public Function AddGroup(ByVal GroupName As String, ByVal Description As String, ByVal Scope As String) As Boolean
        Try
            ' The user-defined store is updated before the global master, so an exception here
            ' skips the global update and returns False.
            AddNewUserDefineGroup(GroupName, Scope)

            'In memory of Global DS
            If g_DSGroupMaster.Tables.Count <= 0 Then
                ' DataSet is a reference type, so after this both globals name the same object,
                ' and later changes through either are seen by both.
                g_DSGroupMaster = g_DSUserDefineGroupMaster
            Else
                ' Passes header "0" and False, so the row is only added in memory and no XML write
                ' happens from this call.
                AddGroupInDS(g_DSGroupMaster, "0", GroupName, Scope, False)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a row to the first table of the DataSet passed in, stamped with the current client
    ''' code and `GetDate()`. Any exception is swallowed without logging and gives False.
    ''' </summary>
    Public Function AddGroupInDS(ByRef DS As DataSet, ByVal HeaderID As String, ByVal GroupName As String, ByVal Scope As String, Optional ByVal bUserDefineGroup As Boolean = True) As Boolean
        Try
            Dim RowGroup As DataRow
            RowGroup = DS.Tables(0).NewRow()
            RowGroup("headerID") = HeaderID
            RowGroup("GroupName") = GroupName
            RowGroup("ClientCode") = g_OrderRequestCode
            RowGroup("CreateDate") = GetDate()
            RowGroup("Scope") = Scope
            DS.Tables(0).Rows.Add(RowGroup)
            ' `AcceptChanges` runs on the global master's first table, whichever DataSet was
            ' passed in.
            g_DSGroupMaster.Tables(0).AcceptChanges()


            ' Only when `bUserDefineGroup` is True is the whole DataSet handed to
            ' `MyXMLHandler.WriteInGroupMaster`.
            If bUserDefineGroup Then MyXMLHandler.WriteInGroupMaster(DS)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ' CHECK WHETHER GROUP EXIST OR NOT
    Public Function GroupExists(ByVal GroupName As String) As Int16
        Dim ListOfDetailRows() As DataRow
        Try
            Dim StrFilter As String
            ' Single quotes in the name are doubled so the name stays one string literal inside
            ' the DataTable filter expression.
            StrFilter = "GroupName='" & GroupName.Replace("'", "''") & "'"
            StrFilter += "AND (ClientCode='" & g_OrderRequestCode & "'"
            StrFilter += " OR ClientCode='ALL')"
            ListOfDetailRows = GetDataRow(g_DSGroupMaster, StrFilter)
            ' Returns 2 when the first match is a shared 'ALL' group (compared
            ' case-insensitively), 1 when it belongs to this client, and 0 when nothing matches.
            ' If both kinds exist, the row order decides which value comes back.
            If ListOfDetailRows.GetUpperBound(0) >= 0 Then
                If ListOfDetailRows(0)("ClientCode").ToString.ToUpper = "All".ToUpper Then
                    Return 2
                Else
                    Return 1
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' `False` converts to 0 for an Int16 result, so a failure reads the same as "group not
            ' found".
            Return False
        End Try
    End Function

    ' Function to Get List Of Scrip Detail Entry
    Public Function GetScripDetailsForGroup(ByVal GroupName As String, ByVal ExisingScrip As String) As String
        Dim ListOfDetailRows() As DataRow = New DataRow() {}
        Dim StrFilter As String
        Dim result As String = ""
        Try
            StrFilter = "GroupName = '" & GroupName.Replace("'", "''") & "'"
            If Trim(ExisingScrip) <> "" Then
                ' `ExisingScrip` is inserted verbatim, so it must already be a valid
                ' comma-separated list for the NOT IN clause, such as 101,202.
                StrFilter += " AND ScripCode NOT IN (" & ExisingScrip & ")"
            End If
            StrFilter += " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"

            ' Starting with a comma makes every stored code sit between two commas, so the
            ' `IndexOf` test matches whole codes only. With 10 it will not match 100.
            result = ","
            ListOfDetailRows = GetDataRow(g_DSGroupDetails, StrFilter)
            Dim j As Int32
            For j = 0 To ListOfDetailRows.GetUpperBound(0)
                ' Duplicate codes (the same scrip under both 'ALL' and this client) are skipped.
                ' For rows 10, 20, 10 the string grows ",10," then ",10,20," and the second 10 is
                ' skipped.
                If (result.IndexOf("," & ListOfDetailRows(j)("ScripCode") & ",") >= 0) Then Continue For
                result = result & ListOfDetailRows(j)("ScripCode") & ","
            Next
            If (Trim(result).Length > 1) Then
                ' Strips the leading and trailing commas, so ",10,20," becomes "10,20".
                result = result.Substring(1, result.Length - 2)
            Else : result = ""
            End If
            Return result
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        ' Reached only after an exception, and returns whatever was built so far, which may still
        ' carry its surrounding commas.
        Return result
    End Function
    ' Function to Add in the Group Detail
    Public Function AddScrip(ByVal ScripCode As Int32, ByVal GroupName As String) As Boolean
        Try
            ' The user-defined store is written first. An exception there leaves the global
            ' details untouched and returns False.
            AddScripInUserDefineGroup(GroupName, ScripCode)
            If g_DSGroupDetails.Tables.Count <= 0 Then
                ' When the global details have no tables, they are replaced by what the XML
                ' handler reads back, instead of having a row appended.
                g_DSGroupDetails = MyXMLHandler.ReadFromUserDefineGroupDetails
            Else
                AddScripInDS(g_DSGroupDetails, GroupName, ScripCode)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function
    ''' <summary>
    ''' No return type is declared, so the Boolean comes back as Object. Only the DataSet in memory
    ''' changes, and the new row is left in the Added state.
    ''' </summary>
    Public Function AddScripInDS(ByRef DS As DataSet, ByVal GroupName As String, ByVal ScripCode As Int32)
        Try
            Dim NewRow As DataRow
            NewRow = DS.Tables(0).NewRow()
            NewRow("ClientCode") = g_OrderRequestCode
            NewRow("GroupName") = GroupName
            NewRow("ScripCode") = ScripCode
            NewRow("AddDate") = GetDate()
            DS.Tables(0).Rows.Add(NewRow)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function
    Public Function SaveMWScrips(ByVal GroupName As String, ByVal ScripCds1 As ArrayList) As Boolean
        Dim DR As DataRow()
        Dim i As Integer
        Dim StrFilter As String = ""
        Dim StrScripCodes As String = ""
        Try
            'First Remove all the row from the master and user define
            'Check this GroupName is exist for this user as a group created by client
            StrFilter = "GroupName='" & GroupName.Replace("'", "''") & "' AND ClientCode='" & g_OrderRequestCode & "'"
            ' Rows with scope 'D' are excluded, so only groups this client created qualify. Other
            ' groups are left unchanged and the method still returns True.
            StrFilter += " AND Scope<>'D'"
            DR = GetDataRow(g_DSGroupMaster, StrFilter)
            If DR.GetUpperBound(0) >= 0 Then
                'Remove from the Global DS if group is created by the client
                StrFilter = "GroupName = '" & GroupName.Replace("'", "''") & "'"
                StrFilter += " AND ClientCode = '" & g_OrderRequestCode & "'"
                DR = GetDataRow(g_DSGroupDetails, StrFilter)
                For i = 0 To DR.GetUpperBound(0)
                    ' The matches were gathered into an array first, so removing rows from the
                    ' table does not disturb the loop.
                    g_DSGroupDetails.Tables(0).Rows.Remove(DR(i))
                Next
                DR = GetDataRow(g_DSUserDefineDetail, StrFilter)
                For i = 0 To DR.GetUpperBound(0)
                    g_DSUserDefineDetail.Tables(0).Rows.Remove(DR(i))
                Next
                ' Removal must come before this loop; otherwise the freshly added scrips would
                ' match the filter and be removed too. Each item is converted to Int32 when passed
                ' to `AddScrip`.
                For i = 0 To ScripCds1.Count - 1
                    AddScrip(ScripCds1.Item(i), GroupName)
                Next
                ' The user-defined details are written once, after every add, rather than after
                ' each scrip.
                MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
                ' Lets the UI process pending messages after what may be many row changes.
                Application.DoEvents()
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes at most one matching row from each of the two detail DataSets and returns True if
    ''' either removal happened. Nothing is written to disk here.
    ''' </summary>
    Public Function DeleteScrip(ByVal ScripCode As String, ByVal Groupname As String) As Boolean
        Dim bRetValue As Boolean = False
        Dim DRScrip() As DataRow
        Dim DRUDScrip() As DataRow
        Dim sFilter As String = ""

        Try
            ' ScripCode is compared as a quoted string literal, and quotes in both values are
            ' doubled.
            sFilter = "GroupName ='" & Groupname.Replace("'", "''") & "' AND ScripCode='" & ScripCode.Replace("'", "''") & "'"
            sFilter += " AND ClientCode='" & g_OrderRequestCode & "'"
            DRScrip = GetDataRow(g_DSGroupDetails, sFilter)
            If DRScrip.GetUpperBound(0) >= 0 Then
                g_DSGroupDetails.Tables(0).Rows.Remove(DRScrip(0))
                bRetValue = True


            End If
            DRUDScrip = GetDataRow(g_DSUserDefineDetail, sFilter)
            If DRUDScrip.GetUpperBound(0) >= 0 Then
                g_DSUserDefineDetail.Tables(0).Rows.Remove(DRUDScrip(0))
                bRetValue = True
            End If
            Return bRetValue
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the grid-settings file with `ObjGridSetting` in place of any entry having the same
    ''' client code and group name, keeping every other entry in its position. For a file holding
    ''' [A/G1, B/G1], saving A/G1 gives [new, B/G1], while saving A/G2 gives [A/G1, B/G1, A/G2].
    ''' </summary>
    Public Function SetMWGridSetting(ByVal ObjGridSetting As CMWGridSetting) As Boolean
        Dim ArrOfMWGridSetting As New ArrayList
        Dim ArrMWGridWrite As New ArrayList
        Dim objMWGridSetting As CMWGridSetting = New CMWGridSetting
        Dim IsReplaced As Boolean = False
        Dim Loop1 As Integer
        Try
            ' If the file is missing or cannot be read, the list stays empty, so the file is
            ' rewritten holding only the new setting.
            If ReadBinaryFile(MWGridSetting, ArrOfMWGridSetting) Then
                For Loop1 = 0 To ArrOfMWGridSetting.Count - 1
                    objMWGridSetting = ArrOfMWGridSetting.Item(Loop1)
                    If objMWGridSetting.ClientCode = ObjGridSetting.ClientCode And objMWGridSetting.GroupName = ObjGridSetting.GroupName Then
                        ArrMWGridWrite.Add(ObjGridSetting)
                        IsReplaced = True
                    Else
                        ArrMWGridWrite.Add(objMWGridSetting)
                    End If
                Next
            End If
            ' Appends only when no entry matched, which keeps at most one entry per key once the
            ' file is written this way.
            If IsReplaced = False Then
                ArrMWGridWrite.Add(ObjGridSetting)
            End If
            ' Then Write into the File
            Serialize2File(ArrMWGridWrite, MWGridSetting)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same read-replace-write as the grid settings, but the file is `g_GeneralSetting` and entries
    ''' are matched by client code alone.
    ''' </summary>
    Public Function SetGeneralSetting(ByVal objGenSetting As SaveGeneralSetting) As Boolean
        Dim ArrOfGenSetting As New ArrayList
        Dim ArrGenWrite As New ArrayList
        Dim objSaveSetting As SaveGeneralSetting = New SaveGeneralSetting
        Dim IsReplaced As Boolean = False
        Dim Loop1 As Short
        Try
            If ReadBinaryFile(g_GeneralSetting, ArrOfGenSetting) Then
                For Loop1 = 0 To ArrOfGenSetting.Count - 1
                    objSaveSetting = ArrOfGenSetting.Item(Loop1)
                    If objSaveSetting.ClientCode = objGenSetting.ClientCode Then
                        ArrGenWrite.Add(objGenSetting)
                        IsReplaced = True
                    Else
                        ArrGenWrite.Add(objSaveSetting)
                    End If
                Next
            End If
            If IsReplaced = False Then
                ArrGenWrite.Add(objGenSetting)
            End If
            ' Then Write into the File
            Serialize2File(ArrGenWrite, g_GeneralSetting)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the first stored grid setting for the current client and the given group. It returns
    ''' Nothing when the file is missing or unreadable, and also when no entry matches, because the
    ''' function then ends without a Return.
    ''' </summary>
    Public Function GetMWGridSetting(ByVal GroupName As String) As CMWGridSetting
        Dim ArrOfGridSetting As New ArrayList
        Dim objGridSetting As New CMWGridSetting
        Try
            If Not ReadBinaryFile(MWGridSetting, ArrOfGridSetting) Then
                Return Nothing
            Else
                For Each objGridSetting In ArrOfGridSetting
                    If objGridSetting.ClientCode = g_OrderRequestCode And objGridSetting.GroupName = GroupName Then
                        Return objGridSetting
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Looks up by the client code passed in rather than `g_OrderRequestCode`, together with the
    ''' report window type. It returns Nothing when there is no file or no match.
    ''' </summary>
    Public Function getReportWinSetting(ByVal ClientCode As String, ByVal oReportWinType As ReportWinType) As ReportWinSetting
        Dim ArrOfReportWinSetting As ArrayList = New ArrayList
        Dim objReportWinSetting As ReportWinSetting = New ReportWinSetting
        Try
            If ReadBinaryFile(g_sReportWinSetting, ArrOfReportWinSetting) = False Then
                Return Nothing
            Else
                For Each objReportWinSetting In ArrOfReportWinSetting
                    If objReportWinSetting.ClientCode = ClientCode And objReportWinSetting.ReportWin = oReportWinType Then
                        Return objReportWinSetting
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Read-replace-write keyed on client code plus report window type. A missing or unreadable
    ''' file leaves only the new entry.
    ''' </summary>
    Public Function setReportWinSetting(ByVal ReportSetting As ReportWinSetting) As Boolean
        Dim ArrOfGridSetting As New ArrayList
        Dim ArrGridSetting As New ArrayList
        Dim IsReplaced As Boolean = False
        Dim i As Integer
        Dim objReportWinSetting As New ReportWinSetting
        Try
            If ReadBinaryFile(g_sReportWinSetting, ArrOfGridSetting) Then
                For i = 0 To ArrOfGridSetting.Count - 1
                    objReportWinSetting = ArrOfGridSetting.Item(i)
                    If objReportWinSetting.ClientCode = ReportSetting.ClientCode And objReportWinSetting.ReportWin = ReportSetting.ReportWin Then
                        ArrGridSetting.Add(ReportSetting)
                        IsReplaced = True
                    Else
                        ArrGridSetting.Add(objReportWinSetting)
                    End If
                Next
            End If
            If IsReplaced = False Then
                ArrGridSetting.Add(ReportSetting)
            End If
            'Then Write into the File
            Serialize2File(ArrGridSetting, g_sReportWinSetting)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return (False)
        End Try
    End Function
    ''' <summary>
    ''' Returns the first general setting stored for `sClientCode`, or Nothing.
    ''' </summary>
    Public Function GetGenralSetting(ByVal sClientCode As String) As SaveGeneralSetting
        Dim ArrOfGenralSetting As New ArrayList
        Dim objGenSetting As New SaveGeneralSetting
        Try
            If Not ReadBinaryFile(g_GeneralSetting, ArrOfGenralSetting) Then
                Return Nothing
            Else
                For Each objGenSetting In ArrOfGenralSetting
                    If objGenSetting.ClientCode = sClientCode Then
                        Return objGenSetting
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' `ReadBinaryFile` already handles failed deserialization, so this catch covers
            ' failures while walking the list, such as an element that is not a
            ' `SaveGeneralSetting`. The file is deleted so the next read starts without it.
            If System.IO.File.Exists(g_GeneralSetting) Then
                System.IO.File.Delete(g_GeneralSetting)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds an in-memory default: fixed header, line and resize flags plus colours, fonts and
    ''' column data copied from `GeneralMWSetting`. Nothing is read from or written to disk.
    ''' </summary>
    Public Function getMWDefaultGridSetting(ByVal DefaultColumnName As String) As CMWGridSetting
        Try
            'Else this Menu for First Time Users
            Dim objSetting As CMWGridSetting = New CMWGridSetting
            With objSetting
                .ColHeader = True
                .ColLine = False
                .ColumnResize = True
                .GridBColor = GeneralMWSetting.GridBColor
                .GridAlterColor = GeneralMWSetting.GridAlterColor
                .GridFcolor = GeneralMWSetting.GridFcolor
                .GridFont = GeneralMWSetting.GridFont
                .HeaderBColor = GeneralMWSetting.HeaderBColor
                .HeaderFColor = GeneralMWSetting.HeaderFColor
                .HeaderFont = GeneralMWSetting.HeaderFont
                .RowHeader = False
                .RowLine = False
                .ColumnName = GeneralMWSetting.ColumnName
                .Col = GeneralMWSetting.ColVisible
                .ColWidth = GeneralMWSetting.ColWidth
            End With
            Return objSetting
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function
    ' Following function will Set the Marketwatch window position along with column 
    Public Function setMWPosition(ByVal ObjMW As ArrayList) As Boolean
        ' Holds the entries of other clients and then the new ones for this client.
        Dim ArrOfMWPOs As New ArrayList
        Dim ArrOfMWPosition As New ArrayList
        Dim i As Integer = 0
        Dim objMWWindow As MarketWatchWindow = New MarketWatchWindow
        Try
            'Check whether the binary File is exist or not
            ReadBinaryFile(g_MWPosition, ArrOfMWPOs)
            For i = 0 To ArrOfMWPOs.Count - 1
                objMWWindow = ArrOfMWPOs.Item(i)
                ' All of the current client's stored windows are dropped, and the whole new list
                ' replaces them. For a file holding [A1, A2, B1], saving [A3] as client A writes
                ' [B1, A3].
                If objMWWindow.ClientCode <> g_OrderRequestCode Then
                    ArrOfMWPosition.Add(ArrOfMWPOs.Item(i))
                End If
            Next
            For i = 0 To ObjMW.Count - 1
                ArrOfMWPosition.Add(ObjMW.Item(i))
            Next
            ' Then Write into the File
            Serialize2File(ArrOfMWPosition, g_MWPosition)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function
    ' Following function will Get the Marketwatch window position along with column 
    Public Function getMWPosition() As ArrayList
        Dim ArrOfMWPos As New ArrayList
        Dim Loop1 As Integer
        Dim objMW As MarketWatchWindow
        Dim ArrOfMWPosition As New ArrayList
        Try
            ' Returns an empty list, not Nothing, when there is no file, so callers can loop over
            ' the result directly.
            If Not ReadBinaryFile(g_MWPosition, ArrOfMWPos) Then
                Return ArrOfMWPosition
            Else
                For Loop1 = 0 To ArrOfMWPos.Count - 1
                    objMW = ArrOfMWPos.Item(Loop1)
                    If objMW.ClientCode = g_OrderRequestCode Then
                        ArrOfMWPosition.Add(objMW)
                    End If
                Next
                Return ArrOfMWPosition
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' After any failure while filtering, the file is deleted and an empty list is
            ' returned, so a broken file is not read again.
            If System.IO.File.Exists(g_MWPosition) Then
                System.IO.File.Delete(g_MWPosition)
            End If
            Return ArrOfMWPosition
        End Try
    End Function
    ''' <summary>
    ''' The list is written to a temporary file first, so a failure partway leaves the old file as it
    ''' was. Errors are only logged, never rethrown, so callers still return True.
    ''' </summary>
    Public Sub Serialize2File(ByVal ArrList As ArrayList, ByVal FileName As String)
        'serialize
        Dim fs As IO.FileStream = Nothing
        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            ' Writing to a ".tmp" sibling keeps the target path untouched until the whole list has
            ' serialized.
            fs = IO.File.Create(FileName & ".tmp")
            bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            bf.Serialize(fs, ArrList)
            ' The stream is closed before `ReplaceFile`, so the temporary file is complete and not
            ' held open while it is moved.
            fs.Close()
            ' Clearing the reference stops the Finally block from closing it a second time.
            fs = Nothing
            MyFileIO.ReplaceFile(FileName & ".tmp", FileName)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' Closes the temporary stream when `Create` succeeded but `Serialize` threw.
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub
    ' Function to Read from the file
    Private Function ReadBinaryFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean
        ' Returns False for a missing file or a failed read. On failure `ArrList` keeps the
        ' caller's list, because it is assigned only after a successful cast.
        If IO.File.Exists(sFile) = True Then
            ' The stream is opened outside the Try, so an open failure such as a locked file
            ' propagates to the caller's own handler instead of returning False. `FileShare.Read`
            ' lets other readers open the file meanwhile.
            Dim fs As New IO.FileStream(sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            Try
                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

                ' `CType` throws when the stored object is not an ArrayList; that is caught below
                ' and reported as False.
                ArrList = CType(bf.Deserialize(fs), ArrayList)
                fs.Close()
                Return True
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
                fs.Close()
                Return False
            End Try
        End If
        Return False
    End Function
    ''' <summary>
    ''' Gives other modules access to the private reader with the same result and error behaviour.
    ''' </summary>
    Public Function ReadFromFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean
        Return ReadBinaryFile(sFile, ArrList)
    End Function
    Public Function CreateMenuItem() As String()
        ' Indices 0 to 21 give 22 entries. Each is a caption and a target separated by "~", and
        ' entries captioned "-" have an empty target.
        Dim ArMenu(21) As String
        Try
            Dim arrLst As ArrayList = New ArrayList()
            '0
            ArMenu(0) = "My DP~http://dp.broker.example/Main.asp"
            '1
            ArMenu(1) = "Funds Transfer~https://appserver.tradingsite.example/PayGate/pay.asp"
            '2
            ArMenu(2) = "Wire~http://wire.broker.example/JalriMexWire/Clientsumm.aspx?MID="
            '3
            ArMenu(3) = "Client Activation~http://wire.broker.example/JalriMexWire/frmnewcustID.aspx?EID="
            '4
            ArMenu(4) = "-~"
            '5
            ArMenu(5) = "IPO Online~https://appserver.tradingsite.example/muon/mufulogin.asp"
            '6
            ArMenu(6) = "Mutual Funds Online~https://appserver.tradingsite.example/muon/mufulogin.asp"
            '7
            ArMenu(7) = "-~"
            '8
            ArMenu(8) = "National Stock Exchange of India~http://www.nseindia.com"
            '9
            ArMenu(9) = "Stock Exchange Of Mumbai~http://www.bseindia.com"
            '10
            ArMenu(10) = "Securites and Exchange Board of India~http://www.sebi.gov.in"
            '11
            ArMenu(11) = "NSE Symbol List~http://www.tradingsite.example/tools/nselist.asp"
            '12
            ArMenu(12) = "Span Margin Details~http://www.tradingsite.example/tools/spma.asp"
            '13
            ArMenu(13) = "-~"
            '14
            ArMenu(14) = "Circulars/Announcements~http://www.broker.example/trade/strategy.html"
            '15
            ArMenu(15) = "Broker Home~http://www.broker.example"
            '16
            ArMenu(16) = "Privacy Policy~http://www.tradingsite.example/priv.html"
            '17
            ArMenu(17) = "Disclaimer~http://www.tradingsite.example/disc.html"
            '18
            ArMenu(18) = "RBI~http://rbi.org.in/Scripts/BS_FiiUSer.aspx"
            '19
            ArMenu(19) = "-~"
            '20
            ArMenu(20) = "Gurukul~http://attendance.broker.example/surveytest/TraineeWelcome.aspx?UserId="
            ArMenu(21) = "BAQT Test~http://attendance.broker.example/surveytest/onlinelogin.aspx"

            ' Assigning to the function name sets the return value.
            CreateMenuItem = ArMenu
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' Returns the array as far as it was filled; slots never reached stay Nothing.
            CreateMenuItem = ArMenu
        End Try
    End Function
    ''' <summary>
    ''' Returns the first stored window list for the current client. It returns a new empty
    ''' `SaveAllOtherWindow` when the file is missing or when no entry matches.
    ''' </summary>
    Public Function getOtherWinPosition() As SaveAllOtherWindow
        Dim RArrOW As New ArrayList
        Dim ArrOW As New ArrayList
        Dim OtherWindowList As New ArrayList
        Dim ListOfOtherWindow As New SaveAllOtherWindow
        Try
            If Not ReadBinaryFile(g_OtherWinPosition, RArrOW) Then
                Return ListOfOtherWindow
            End If
            For i As Integer = 0 To RArrOW.Count - 1
                ListOfOtherWindow = RArrOW.Item(i)
                If ListOfOtherWindow.ClientCode = g_OrderRequestCode Then Return ListOfOtherWindow
            Next
            Return New SaveAllOtherWindow
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' The stored file is deleted after a failure while walking the list, so it is not read
            ' again.
            My.Computer.FileSystem.DeleteFile(g_OtherWinPosition)
            Return ListOfOtherWindow
        End Try
    End Function

    ''' <summary>
    ''' Keeps every other client's entry and appends this client's, so the file holds one entry per
    ''' client written this way.
    ''' </summary>
    Public Function setOtherWinPosition(ByVal objListOfWindow As SaveAllOtherWindow) As Boolean
        Dim ArrOfOtherPosition As New ArrayList
        Dim ArrOfMWOtherPosition As New ArrayList
        Dim sObject As New SaveAllOtherWindow
        Try
            ReadBinaryFile(g_OtherWinPosition, ArrOfMWOtherPosition)
            For i As Integer = 0 To ArrOfMWOtherPosition.Count - 1
                sObject = ArrOfMWOtherPosition.Item(i)
                If sObject.ClientCode <> g_OrderRequestCode Then
                    ArrOfOtherPosition.Add(ArrOfMWOtherPosition.Item(i))
                End If
            Next
            ArrOfOtherPosition.Add(objListOfWindow)
            Serialize2File(ArrOfOtherPosition, g_OtherWinPosition)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    Public Function ReturnLinkMenu() As String()
        Dim ArrList As New ArrayList
        Dim arMenuItem() As String = New String() {}
        Try
            ' The bare name "LinkMenu" is resolved against the current working directory, not
            ' `Application.StartupPath` as the other settings files are.
            If ReadBinaryFile("LinkMenu", ArrList) Then
                ' Sizes the array to the list, so an empty list gives a zero-length array.
                ReDim arMenuItem(ArrList.Count - 1)
                Dim i As Integer
                For i = 0 To ArrList.Count - 1
                    ' Each element is converted with `CStr`, so a stored item with no string
                    ' conversion throws and an empty array is returned from the catch.
                    arMenuItem(i) = CStr(ArrList(i))
                Next
            Else
                Return arMenuItem
            End If
            Return arMenuItem
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return arMenuItem
        End Try
    End Function

    Public Function SaveIndices(ByVal SelectedIndices As String(,)) As Boolean
        Dim ArrList As ArrayList = New ArrayList
        Try
            ' The two-dimensional array is wrapped in a one-element list because `Serialize2File`
            ' accepts only an ArrayList. `GetIndices` unwraps element 0.
            ArrList.Add(SelectedIndices)
            Serialize2File(ArrList, INDICESSETTING)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function
    Public Function GetIndices() As String(,)
        Dim ArrList As ArrayList = New ArrayList
        ' This 0-by-0 array is what callers get whenever nothing was saved or the read failed, so
        ' they never receive Nothing from those paths.
        Dim SelectedIndices As String(,) = New String(,) {}
        Try
            If ReadBinaryFile(INDICESSETTING, ArrList) Then
                If ArrList.Count > 0 Then
                    ' Element 0 is returned as stored and converted implicitly to `String(,)`.
                    ' Anything else stored there makes the conversion throw, and the empty array
                    ' is returned instead.
                    Return ArrList.Item(0)
                Else
                    Return SelectedIndices
                End If
            Else
                Return SelectedIndices
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return SelectedIndices
        End Try
    End Function
End Module
