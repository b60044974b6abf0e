' Keeps the application's local XML files, most beside the executable and the activity log in
' LogsFolder, and moves them in and out of DataSets. Most public members are thin wrappers that
' pick one path field, call ReadFromXML or WriteInXML, log any exception through ErrorLog and
' return the default value (Nothing or False). The Create methods instead write a whole file
' element by element from a comma-separated string, overwriting it, and two of them then reload
' the shared g_DSActivityLog or g_PriceAlertDS from that file. createActivitylogInDS and
' createPriceAlertInDS append one row to those shared DataSets and rewrite the file, so those
' globals must already hold a table with matching columns. The get methods that end in Ds only
' build empty typed tables, and one shared lock serialises every write made through WriteInXML,
' including writes queued on the thread pool.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Threading
Imports System.Xml

Public Class XMLHandler
    ''' <summary>
    ''' Paths are fixed when an instance is constructed, because the field initialisers read
    ''' Application.StartupPath and LogsFolder at that moment. Later changes to those values do not
    ''' move an existing instance's files.
    ''' </summary>
    Private FScripMasterMF As String = Application.StartupPath & "\SchemeMasterMF.xml"
    Private FScripMaster As String = Application.StartupPath & "\ScripMaster.xml"
    Private FSpreadScripMaster As String = Application.StartupPath & "\ScripMasterSpread.xml"
    Private FUserDefineGroupMaster As String = Application.StartupPath & "\UserDefineGroupMaster.xml"
    Private FUserDefineGroupDetails As String = Application.StartupPath & "\UserDefineGroupDesc.xml"
    ''' <summary>
    ''' These public path fields can be reassigned by callers. The order-history, trade and
    ''' activity-log readers below go through MyXMLHandler's copies of these fields rather than
    ''' through this instance's.
    ''' </summary>
    Public FPriceAlert As String = Application.StartupPath & "\PriceAlertNew.xml"
    Public FActivityLog As String = LogsFolder & "\ActivityLog.xml"
    Public FMaxValue As String = Application.StartupPath & "\MaxValues.xml"
    Public FOrderHistory As String = Application.StartupPath & "\OrderHistory.xml"
    Public FTradeEquity As String = Application.StartupPath & "\TradeEquity.xml"
    Public FSpreadOrderHistory As String = Application.StartupPath & "\SpreadOrderHistory.xml"

    ''' <summary>
    ''' A missing limits file is seeded before the read. On a corrupt one, the file is rebuilt
    ''' during this read, and the next read returns the seed entry.
    ''' </summary>
    Public Function ReadFromMaxDate() As DataSet
        Try
            If File.Exists(FMaxValue) = False Then CreateMaxXML()
            ReadFromMaxDate = ReadFromXML(FMaxValue)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the whole limits file with the DataSet's current rows. WriteInXML logs its own
    ''' failures and returns False, so this handler is rarely reached.
    ''' </summary>
    Public Function WriteInMaxDate(ByVal DS As DataSet) As Boolean
        Try
            WriteInMaxDate = WriteInXML(DS, FMaxValue)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the limits reader, nothing seeds this file. When it is absent, ReadFromXML returns a
    ''' DataSet with no tables, so indexing Tables(0) on the result throws.
    ''' </summary>
    Public Function ReadFromPriceAlert() As DataSet
        Try
            ReadFromPriceAlert = ReadFromXML(FPriceAlert)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function WriteInPriceAlert(ByVal DS As DataSet) As Boolean
        Try
            WriteInPriceAlert = WriteInXML(DS, FPriceAlert)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Reads the predefined group details. ReadFromUserDefineGroupDetails is the per-user
    ''' counterpart, and CreateGroupDetail writes either file.
    ''' </summary>
    Public Function ReadFromGroupDetails() As DataSet
        Try
            ReadFromGroupDetails = ReadFromXML(FGroupDetails)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function ReadFromUserDefineGroupDetails() As DataSet
        Try
            ReadFromUserDefineGroupDetails = ReadFromXML(FUserDefineGroupDetails)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function WriteInGroupDetails(ByVal DS As DataSet, ByVal InPreDefine As Boolean) As Boolean
        Try
            ' True selects the predefined details file. False routes to the user-defined file, the
            ' same one WriteInUserDefineGroupDetails writes.
            If InPreDefine = True Then
                WriteInGroupDetails = WriteInXML(DS, FGroupDetails)
            Else
                WriteInGroupDetails = WriteInXML(DS, FUserDefineGroupDetails)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    Public Function WriteInUserDefineGroupDetails(ByVal DS As DataSet) As Boolean
        Try
            WriteInUserDefineGroupDetails = WriteInXML(DS, FUserDefineGroupDetails)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Reads the predefined group master, which CreateGroupMaster writes when bUserDefineGroup is
    ''' False.
    ''' </summary>
    Public Function ReadFromGroupMaster() As DataSet
        Try
            ReadFromGroupMaster = ReadFromXML(FGroupMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


    Public Function ReadFromUserDefineGroupMaster() As DataSet
        Try
            ReadFromUserDefineGroupMaster = ReadFromXML(FUserDefineGroupMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' This method always writes the user-defined master file, whatever the DataSet holds. In the
    ''' code shown, only CreateGroupMaster writes the predefined master.
    ''' </summary>
    Public Function WriteInGroupMaster(ByVal DS As DataSet) As Boolean
        Try
            WriteInGroupMaster = WriteInXML(DS, FUserDefineGroupMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Reads the group header file that CreateGroupMasterHeader or WriteInGHMaster wrote.
    ''' </summary>
    Public Function ReadFromGHMaster() As DataSet
        Try
            ReadFromGHMaster = ReadFromXML(FGroupHeaderMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' When the file is absent, this read returns a DataSet with no tables. WriteInIndexMaster is
    ''' the only writer of this file in the class.
    ''' </summary>
    Public Function ReadFromIndexMaster() As DataSet
        Try
            ReadFromIndexMaster = ReadFromXML(FIndexMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function WriteInIndexMaster(ByVal DS As DataSet) As Boolean
        Try
            WriteInIndexMaster = WriteInXML(DS, FIndexMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function WriteInGHMaster(ByVal DS As DataSet) As Boolean
        Try
            WriteInGHMaster = WriteInXML(DS, FGroupHeaderMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Its only writer here is Thread_WriteInScripMaster, which runs later on a pool thread. A read
    ''' made right after queueing that write can therefore still see the previous file.
    ''' </summary>
    Public Function ReadFromScripMaster() As DataSet
        Try
            ReadFromScripMaster = ReadFromXML(FScripMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function ReadFromSpreadScripMaster() As DataSet
        Try
            ReadFromSpreadScripMaster = ReadFromXML(FSpreadScripMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function ReadFromScripMasterMF() As DataSet
        Try
            ReadFromScripMasterMF = ReadFromXML(FScripMasterMF)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Queues the write on the thread pool and returns at once. The returned Boolean does not
    ''' report the outcome of the write, and a failure shows up only in ErrorLog.
    ''' </summary>
    Public Function Thread_WriteInScripMaster(ByVal DS As DataSet) As Boolean
        Try
            ' DS travels as the work item's state object, so the pool thread writes the very
            ' DataSet the caller holds, and edits made before the write runs reach the file.
            ' Binding a Sub that takes a DataSet to WaitCallback, whose parameter is Object,
            ' compiles because Option Strict Off allows that narrowing delegate conversion.
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf WriteInScripMaster1), DS)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Runs on a pool thread. WriteInXML already catches and logs its own failures, so its result
    ''' is discarded here.
    ''' </summary>
    Private Sub WriteInScripMaster1(ByVal DS As DataSet)
        Try
            WriteInXML(DS, FScripMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same queued pattern as Thread_WriteInScripMaster, aimed at the spread scrip master. Its
    ''' Boolean result likewise does not reflect the write.
    ''' </summary>
    Public Function Thread_WriteInSpreadScripMaster(ByVal DS As DataSet) As Boolean
        Try
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf WriteInSpreadScripMaster), DS)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Private Sub WriteInSpreadScripMaster(ByVal DS As DataSet)
        Try
            WriteInXML(DS, FSpreadScripMaster)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Queued write of the mutual fund scheme master, with the same pool-thread behaviour and
    ''' uninformative result as the other Thread_ methods.
    ''' </summary>
    Public Function Thread_WriteInScripMasterMutualFund(ByVal DS As DataSet) As Boolean
        Try
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf WriteInScripMasterMutualFund1), DS)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


    Private Sub WriteInScripMasterMutualFund1(ByVal DS As DataSet)
        Try
            WriteInXML(DS, FScripMasterMF)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Uses MyXMLHandler's path field, not this instance's. Both are initialised the same way, so
    ''' they name the same file unless one of them is reassigned.
    ''' </summary>
    Public Function ReadFromOrderHistory() As DataSet
        Try
            ReadFromOrderHistory = ReadFromXML(MyXMLHandler.FOrderHistory)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function ReadFromSpreadOrderHistory() As DataSet
        Try
            ReadFromSpreadOrderHistory = ReadFromXML(MyXMLHandler.FSpreadOrderHistory)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function ReadFromTradesEquity() As DataSet
        Try
            ReadFromTradesEquity = ReadFromXML(MyXMLHandler.FTradeEquity)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Reads the path held by MyXMLHandler, which is the file CreateActivityLogInXML recreates.
    ''' </summary>
    Public Function ReadFromActivityLog() As DataSet
        Try
            ReadFromActivityLog = ReadFromXML(MyXMLHandler.FActivityLog)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the whole activity log from the DataSet. createActivitylogInDS calls this after
    ''' each appended row.
    ''' </summary>
    Public Function WriteInActivityLog(ByVal DS As DataSet) As Boolean
        Try
            WriteInActivityLog = WriteInXML(DS, MyXMLHandler.FActivityLog)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Appends one entry to the shared g_DSActivityLog and rewrites the entire activity log file
    ''' from it, so every call costs a full rewrite. Tables(0) must already exist with ClientCode,
    ''' ActivityTime and ActivityMessage columns, as it does after CreateActivityLogInXML reloads
    ''' it. Otherwise the exception is logged and False is returned. True means only that the row
    ''' was added, because the result of WriteInActivityLog is not checked.
    ''' </summary>
    Public Function createActivitylogInDS(ByVal Data As String, ByVal sClientCode As String, ByVal Dt As Date) As Boolean
        Try
            Dim row As DataRow
            row = g_DSActivityLog.Tables(0).NewRow
            row.Item("ClientCode") = sClientCode
            row.Item("ActivityTime") = Dt
            row.Item("ActivityMessage") = Data
            g_DSActivityLog.Tables(0).Rows.Add(row)
            WriteInActivityLog(g_DSActivityLog)
            createActivitylogInDS = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            createActivitylogInDS = False
        End Try
    End Function

    ''' <summary>
    ''' Data must carry at least 13 comma-separated values in the order written below, from Exch to
    ''' Executed. Index 12 is the last one read and extra values are ignored. Fewer values raise
    ''' IndexOutOfRange before any row is added, which is logged and returns False. A comma inside
    ''' the message shifts every later field. Values are converted to the column types of
    ''' g_PriceAlertDS: after CreatePriceAlertDS a text ScripCode fails, while a table reloaded from
    ''' the file holds only strings.
    ''' </summary>
    Public Function createPriceAlertInDS(ByVal Data As String) As Boolean
        Try
            Dim SplitVal() As String = Split(Data, ",")
            Dim row As DataRow
            row = g_PriceAlertDS.Tables(0).NewRow
            row.Item("Exch") = SplitVal(0)
            ' Exchtype differs in case from the ExchType column. DataColumnCollection falls back
            ' to a case-insensitive lookup when there is no exact match, so this still resolves to
            ' that column.
            row.Item("Exchtype") = SplitVal(1)
            row.Item("ScripCode") = SplitVal(2)
            row.Item("ScripName") = SplitVal(3)
            row.Item("Indicator") = SplitVal(4)
            row.Item("Rate") = SplitVal(5)
            row.Item("VolIndicator") = SplitVal(6)
            row.Item("Volume") = SplitVal(7)
            row.Item("ChnIndicator") = SplitVal(8)
            row.Item("Change") = SplitVal(9)
            row.Item("AlertDT") = SplitVal(10)
            row.Item("Message") = SplitVal(11)
            row.Item("Executed") = SplitVal(12)
            g_PriceAlertDS.Tables(0).Rows.Add(row)
            ' Marks the new row Unchanged. WriteXml writes the current rows whatever their state,
            ' so this affects later change tracking, not the file content.
            g_PriceAlertDS.Tables(0).AcceptChanges()
            g_PriceAlertDS.AcceptChanges()
            ' The result is ignored. True is returned even if the file write failed, which leaves
            ' the row only in memory.
            WriteInPriceAlert(g_PriceAlertDS)
            createPriceAlertInDS = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            createPriceAlertInDS = False
        End Try
    End Function


    ''' <summary>
    ''' Starts a fresh activity log: the file is truncated to exactly one Activity element, then
    ''' g_DSActivityLog is reloaded from it so later appends find the expected columns. The writer
    ''' is created before the Try, so a failure to open the file reaches the caller. Failures after
    ''' that point return False without logging.
    ''' </summary>
    Public Function CreateActivityLogInXML(ByVal Data As String, ByVal sClientCode As String, ByVal Dt As Date) As Boolean
        ' Passing Nothing as the encoding makes XmlTextWriter write UTF-8 and omit the encoding
        ' attribute from the XML declaration.
        Dim ObjXML As XmlTextWriter = New XmlTextWriter(FActivityLog, Nothing)
        Try
            With ObjXML
                .Indentation = 4
                .IndentChar = Chr(32)
                .Formatting = Formatting.Indented
                With ObjXML
                    .WriteStartDocument()
                    .WriteStartElement("ActivityLog")
                    .WriteStartElement("Activity")
                    .WriteElementString("ClientCode", sClientCode)
                    ' Dt is a Date passed where a string is expected. Option Strict Off allows the
                    ' implicit conversion, which formats the value with the current culture, so
                    ' the stored text depends on the machine's regional settings.
                    .WriteElementString("ActivityTime", Dt)
                    .WriteElementString("ActivityMessage", Data)
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndDocument()
                End With
            End With
            ObjXML.Flush()
            ObjXML.Close()
            ' Reloaded through ReadFromXML, so the in-memory log mirrors the file and its inferred
            ' columns are all strings.
            g_DSActivityLog = ReadFromActivityLog()

            CreateActivityLogInXML = True
        Catch ex As Exception
            CreateActivityLogInXML = False
        End Try
    End Function


    ''' <summary>
    ''' Builds an empty PriceAlert table with typed columns and makes it the shared g_PriceAlertDS,
    ''' discarding anything previously loaded. Nothing reaches disk until createPriceAlertInDS or
    ''' WriteInPriceAlert runs. Because the columns are typed, later rows must convert: a
    ''' non-numeric Rate such as "abc" makes the row assignment throw.
    ''' </summary>
    Public Function CreatePriceAlertDS() As Boolean
        Try
            Dim DS As New DataSet()
            Dim dtTable As DataTable = New DataTable
            dtTable.TableName = "PriceAlert"
            dtTable.Columns.Add("Exch", GetType(String))
            dtTable.Columns.Add("ExchType", GetType(String))
            dtTable.Columns.Add("ScripCode", GetType(Integer))
            dtTable.Columns.Add("ScripName", GetType(String))
            dtTable.Columns.Add("Indicator", GetType(Integer))
            dtTable.Columns.Add("Rate", GetType(Decimal))
            dtTable.Columns.Add("VolIndicator", GetType(Integer))
            dtTable.Columns.Add("Volume", GetType(Integer))
            dtTable.Columns.Add("ChnIndicator", GetType(Integer))
            dtTable.Columns.Add("Change", GetType(Integer))
            dtTable.Columns.Add("AlertDT", GetType(Date))
            dtTable.Columns.Add("Message", GetType(String))
            dtTable.Columns.Add("Executed", GetType(Integer))
            DS.Tables.Add(dtTable)
            g_PriceAlertDS = DS
            CreatePriceAlertDS = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            CreatePriceAlertDS = False
        End Try
    End Function


    ''' <summary>
    ''' Rewrites the price alert file from a flat list in which every 13 consecutive values form one
    ''' Alert, in the same field order as createPriceAlertInDS, then reloads g_PriceAlertDS from
    ''' that file. The loop index is advanced twelve times inside the body and once by Next, so each
    ''' pass consumes 13 values. With 26 values the upper bound is 25: the first pass reads 0 to 12,
    ''' the second 13 to 25, and Next moves to 26, which ends the loop.
    ''' </summary>
    Public Function CreatePriceAlertInXML1(ByVal Data As String) As Boolean
        ' Creating the writer truncates the file immediately. If a later value is missing, the
        ' file keeps only what was written before the failure.
        Dim ObjXML As XmlTextWriter = New XmlTextWriter(FPriceAlert, Nothing)
        Try
            Dim SplitVal() As String = Split(Data, ",")
            With ObjXML
                .Indentation = 4
                .IndentChar = Chr(32)
                .Formatting = Formatting.Indented
                .WriteStartDocument()
                .WriteStartElement("PriceAlert")
                Dim i As Short
                ' If the count is not a multiple of 13, SplitVal(i) runs past the end during the
                ' last group, and the handler below returns False. An empty Data splits into one
                ' empty value, so it fails the same way on its second field.
                For i = 0 To SplitVal.GetUpperBound(0)
                    .WriteStartElement("Alert")
                    .WriteElementString("Exch", SplitVal(i))
                    i = i + 1
                    .WriteElementString("ExchType", SplitVal(i))
                    i = i + 1
                    .WriteElementString("ScripCode", SplitVal(i))
                    i = i + 1
                    .WriteElementString("ScripName", SplitVal(i))
                    i = i + 1
                    .WriteElementString("Indicator", SplitVal(i))
                    i = i + 1
                    .WriteElementString("Rate", SplitVal(i))
                    i = i + 1
                    .WriteElementString("VolIndicator", SplitVal(i))
                    i = i + 1
                    .WriteElementString("Volume", SplitVal(i))
                    i = i + 1
                    .WriteElementString("ChnIndicator", SplitVal(i))
                    i = i + 1
                    .WriteElementString("Change", SplitVal(i))
                    i = i + 1
                    .WriteElementString("AlertDT", SplitVal(i))
                    i = i + 1
                    .WriteElementString("Message", SplitVal(i))
                    i = i + 1
                    .WriteElementString("Executed", SplitVal(i))
                    .WriteEndElement()
                Next i
                .WriteEndElement()
                .WriteEndDocument()
            End With
            ObjXML.Flush()
            ObjXML.Close()
            ' Reloaded with an inferred schema, so from here on every column is a string rather
            ' than the types CreatePriceAlertDS defines.
            g_PriceAlertDS = ReadFromPriceAlert()
            CreatePriceAlertInXML1 = True
        Catch ex As Exception
            ObjXML.Close()
            CreatePriceAlertInXML1 = False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the group header file from HeaderID,HeaderName pairs: "1,Banks,2,Auto" gives two
    ''' GroupHeader elements, 1/Banks and 2/Auto. An odd count runs past the array on the last pair
    ''' and returns False, leaving only the headers written before it.
    ''' </summary>
    Public Function CreateGroupMasterHeader(ByVal Data As String) As Boolean
        Dim ObjXML As XmlTextWriter = New XmlTextWriter(FGroupHeaderMaster, Nothing)
        Try
            Dim SplitVal() As String = Split(Data, ",")
            With ObjXML
                .Indentation = 4
                .IndentChar = Chr(32)
                .Formatting = Formatting.Indented
                .WriteStartDocument()
                .WriteStartElement("GroupHeaderMaster")
                Dim i As Integer
                For i = 0 To SplitVal.GetUpperBound(0)
                    .WriteStartElement("GroupHeader")
                    .WriteElementString("HeaderID", SplitVal(i))
                    i = i + 1
                    .WriteElementString("HeaderName", SplitVal(i))
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteEndDocument()
            End With
            ObjXML.Flush()
            ObjXML.Close()
            CreateGroupMasterHeader = True
        Catch ex As Exception
            ObjXML.Close()
            CreateGroupMasterHeader = False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the whole group master file from HeaderID,GroupName pairs. bUserDefineGroup selects
    ''' both the file and the ClientCode stamped on every entry: the current g_OrderRequestCode for
    ''' the user-defined file, the literal ALL for the predefined one. Every entry shares the same
    ''' Scope, and GetDate is called again for each entry's CreateDate. "3,Gainers" yields one
    ''' GMaster, while an odd count fails on the last pair and returns False.
    ''' </summary>
    Public Function CreateGroupMaster(ByVal Data As String, ByVal Scope As String, ByVal bUserDefineGroup As Boolean) As Boolean
        Dim sFileName As String = ""
        Dim ObjXML As XmlTextWriter = Nothing
        Dim ClientCode As String = ""

        Try
            If bUserDefineGroup Then
                sFileName = FUserDefineGroupMaster
                ClientCode = g_OrderRequestCode
            Else
                sFileName = FGroupMaster
                ClientCode = "ALL"
            End If
            ' The writer is created inside the Try, so a file that cannot be opened returns False
            ' instead of escaping. ObjXML can still be Nothing in the handler, hence the check
            ' there.
            ObjXML = New XmlTextWriter(sFileName, Nothing)

            Dim SplitVal() As String = Split(Data, ",")
            With ObjXML
                .Indentation = 4
                .IndentChar = Chr(32)
                .Formatting = Formatting.Indented
                .WriteStartDocument()
                .WriteStartElement("GroupMaster")
                Dim i As Integer
                For i = 0 To SplitVal.GetUpperBound(0)
                    .WriteStartElement("GMaster")
                    .WriteElementString("HeaderID", SplitVal(i))
                    i = i + 1
                    .WriteElementString("GroupName", SplitVal(i))
                    .WriteElementString("ClientCode", ClientCode)
                    .WriteElementString("CreateDate", GetDate())
                    .WriteElementString("Scope", Scope)
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteEndDocument()
            End With
            ObjXML.Flush()
            ObjXML.Close()
            CreateGroupMaster = True
        Catch ex As Exception
            If ObjXML IsNot Nothing Then ObjXML.Close()
            CreateGroupMaster = False
        End Try
    End Function
    ''' <summary>
    ''' Writes the seed limits file with one placeholder entry. ReadFromMaxDate calls this when the
    ''' file is missing, and ReadFromXML after deleting a limits file it could not parse.
    ''' </summary>
    Public Function CreateMaxXML() As Boolean
        ' The writer is created outside the Try, so a failure to open the file reaches the caller.
        ' When this is called from ReadFromXML's handler, that exception leaves the read, and
        ' ReadFromMaxDate then logs it and returns Nothing. Failures after opening return False
        ' without logging.
        Dim ObjXML As XmlTextWriter = New XmlTextWriter(FMaxValue, Nothing)
        Try
            With ObjXML
                .Indentation = 4
                .IndentChar = Chr(32)
                .Formatting = Formatting.Indented
                With ObjXML
                    .WriteStartDocument()
                    .WriteStartElement("MaxValue")
                    .WriteStartElement("MaxV")
                    .WriteElementString("Header", "Z")
                    .WriteElementString("DateValue", "X")
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndDocument()
                End With
            End With
            ObjXML.Flush()
            ObjXML.Close()
            CreateMaxXML = True
        Catch ex As Exception
            CreateMaxXML = False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites a group detail file, choosing the file and ClientCode as CreateGroupMaster does and
    ''' stamping AddDate from GetDate. Records are four values, GroupName,ScripCode,Exch,ExchType,
    ''' except when the whole list holds only two values, which become one record without exchange
    ''' fields. The check looks at the array length, not at each record: "G1,500,NSE,C,G2,501,NSE,C"
    ''' gives two full records, while "G1,500,G2,501" gives one record with Exch G2 and ExchType
    ''' 501.
    ''' </summary>
    Public Function CreateGroupDetail(ByVal Data As String, ByVal IsUserDefineGroup As Boolean) As Boolean

        Dim sFileName As String = ""
        Dim ClientCode As String = ""
        Dim ObjXML As XmlTextWriter = Nothing


        Try
            If IsUserDefineGroup = True Then
                sFileName = FUserDefineGroupDetails
                ClientCode = g_OrderRequestCode
            Else
                sFileName = FGroupDetails
                ClientCode = "ALL"
            End If

            ObjXML = New XmlTextWriter(sFileName, Nothing)


            Dim SplitVal() As String = Split(Data, ",")
            With ObjXML
                .Indentation = 4
                .IndentChar = Chr(32)
                .Formatting = Formatting.Indented
                .WriteStartDocument()
                .WriteStartElement("GroupDetail")
                Dim i As Integer
                For i = 0 To SplitVal.GetUpperBound(0)
                    .WriteStartElement("GDetail")
                    .WriteElementString("ClientCode", ClientCode)
                    .WriteElementString("GroupName", SplitVal(i))
                    i = i + 1
                    .WriteElementString("ScripCode", SplitVal(i))
                    ' An upper bound above 1 means three or more values. With exactly three
                    ' values, index 3 is missing, and the method returns False.
                    If SplitVal.GetUpperBound(0) > 1 Then
                        i = i + 1
                        .WriteElementString("Exch", SplitVal(i))
                        i = i + 1
                        .WriteElementString("ExchType", SplitVal(i))
                    End If
                    .WriteElementString("AddDate", GetDate())
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteEndDocument()
            End With
            ObjXML.Flush()
            ObjXML.Close()
            CreateGroupDetail = True
        Catch ex As Exception
            If ObjXML IsNot Nothing Then ObjXML.Close()
            CreateGroupDetail = False
        End Try
    End Function


    ''' <summary>
    ''' Builds an empty SpreadOrder table for callers to fill; it is neither stored nor written
    ''' here. Column types govern conversion when rows are added: for example, BrokerOrderId is
    ''' Integer while ExchOrderId is Long. If construction throws, the error is logged and Nothing
    ''' is returned.
    ''' </summary>
    Public Function getSpreadOrderHistoryDs() As DataSet
        Try
            Dim DS As New DataSet()
            Dim dtTable As DataTable = New DataTable
            dtTable.TableName = "SpreadOrder"
            dtTable.Columns.Add("Clientcode", GetType(String))
            dtTable.Columns.Add("OrderRequesterCode", GetType(String))
            dtTable.Columns.Add("BrokerOrderId", GetType(Integer))
            dtTable.Columns.Add("BrokerOrderTime", GetType(Date))
            dtTable.Columns.Add("RequestType", GetType(String))
            dtTable.Columns.Add("Exch", GetType(String))
            dtTable.Columns.Add("ExchType", GetType(String))
            dtTable.Columns.Add("ScripCode", GetType(Integer))
            dtTable.Columns.Add("Symbol", GetType(String))
            dtTable.Columns.Add("Instrument", GetType(String))
            dtTable.Columns.Add("Expiry", GetType(String))
            dtTable.Columns.Add("ExchOrderId", GetType(Long))
            dtTable.Columns.Add("ExchOrderTime", GetType(Integer))
            dtTable.Columns.Add("Status", GetType(String))
            dtTable.Columns.Add("Reason", GetType(String))
            dtTable.Columns.Add("TerminalID", GetType(Integer))
            dtTable.Columns.Add("UniqueOrderId", GetType(String))
            dtTable.Columns.Add("OrderValidity", GetType(Integer))
            dtTable.Columns.Add("Rate", GetType(Decimal))
            dtTable.Columns.Add("OldRate", GetType(Decimal))
            dtTable.Columns.Add("Qty", GetType(Integer))
            dtTable.Columns.Add("OldQty", GetType(Integer))
            dtTable.Columns.Add("PendingQty", GetType(Integer))
            dtTable.Columns.Add("OldPendingQty", GetType(Integer))
            dtTable.Columns.Add("DisclosedQtyLeg1", GetType(Integer))
            dtTable.Columns.Add("OldDisclosedQtyLeg1", GetType(Integer))
            dtTable.Columns.Add("WithSL", GetType(String))
            dtTable.Columns.Add("OldWithSL", GetType(String))
            dtTable.Columns.Add("SLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("OldSLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("OrderFor", GetType(String))
            dtTable.Columns.Add("OldBrokerOrderId", GetType(Integer))
            dtTable.Columns.Add("OldOrderFor", GetType(String))
            dtTable.Columns.Add("OldOrderValidity", GetType(Integer))
            dtTable.Columns.Add("StrikeRate", GetType(Decimal))
            dtTable.Columns.Add("OldOrderStatus", GetType(String))
            DS.Tables.Add(dtTable)
            getSpreadOrderHistoryDs = DS
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getSpreadOrderHistoryDs = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a per-leg detail table that shares the BrokerOrderId and UniqueOrderID column names
    ''' with SpreadOrder, but no relation between the two tables is defined here. StrikeRate is
    ''' Double in this table and Decimal in SpreadOrder.
    ''' </summary>
    Public Function getSpreadOrderDetailsDs() As DataSet
        Try
            Dim DS As New DataSet()
            Dim dtTable As DataTable = New DataTable

            dtTable.TableName = "SpreadOrderDetail"
            dtTable.Columns.Add("BrokerOrderId", GetType(Integer))
            dtTable.Columns.Add("ScripCode", GetType(Integer))
            dtTable.Columns.Add("ScripName", GetType(String))
            dtTable.Columns.Add("Expiry", GetType(String))
            dtTable.Columns.Add("StrikeRate", GetType(Double))
            dtTable.Columns.Add("BuySell", GetType(String))
            dtTable.Columns.Add("Qty", GetType(Integer))
            dtTable.Columns.Add("DisclosedQty", GetType(Integer))
            dtTable.Columns.Add("Rate", GetType(Decimal))
            dtTable.Columns.Add("AtMarket", GetType(String))
            dtTable.Columns.Add("WithSL", GetType(String))
            dtTable.Columns.Add("SLTriggered", GetType(String))
            dtTable.Columns.Add("SLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("PendingQty", GetType(Integer))
            dtTable.Columns.Add("OldOrderQty", GetType(Integer))
            dtTable.Columns.Add("Leg", GetType(String))
            dtTable.Columns.Add("OldRate", GetType(Decimal))
            dtTable.Columns.Add("OldQty", GetType(Integer))
            dtTable.Columns.Add("OldPendingQty", GetType(Integer))
            dtTable.Columns.Add("OldDisclosedQty", GetType(Integer))
            dtTable.Columns.Add("OldWithSL", GetType(String))
            dtTable.Columns.Add("OldSLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("OldBrokerOrderId", GetType(Integer))
            dtTable.Columns.Add("UniqueOrderID", GetType(String))

            DS.Tables.Add(dtTable)
            getSpreadOrderDetailsDs = DS
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getSpreadOrderDetailsDs = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds an empty Order table for the order history file. Types differ from similar columns
    ''' elsewhere: ExchOrderId is a String here but Long in SpreadOrder, and OrderValidityUpTo is a
    ''' String while OldOrderValidityUpTo is a Date, so each value must fit its own column.
    ''' </summary>
    Public Function getOrderHistoryDs() As DataSet
        Try
            Dim DS As New DataSet()
            Dim dtTable As DataTable = New DataTable
            dtTable.TableName = "Order"
            dtTable.Columns.Add("ClientCode", GetType(String))
            dtTable.Columns.Add("OrderRequesterCode", GetType(String))
            dtTable.Columns.Add("LocalOrderId", GetType(Integer))
            dtTable.Columns.Add("LocalOrderTime", GetType(Date))
            dtTable.Columns.Add("BrokerOrderId", GetType(Integer))
            dtTable.Columns.Add("BrokerOrderTime", GetType(Date))
            dtTable.Columns.Add("RequestType", GetType(String))
            dtTable.Columns.Add("Exch", GetType(String))
            dtTable.Columns.Add("ExchType", GetType(String))
            dtTable.Columns.Add("ScripCode", GetType(Integer))
            dtTable.Columns.Add("ScripName", GetType(String))
            dtTable.Columns.Add("BuySell", GetType(String))
            dtTable.Columns.Add("Qty", GetType(Integer))
            dtTable.Columns.Add("DisclosedQty", GetType(Integer))
            dtTable.Columns.Add("Rate", GetType(Decimal))
            dtTable.Columns.Add("AtMarket", GetType(String))
            dtTable.Columns.Add("WithSL", GetType(String))
            dtTable.Columns.Add("SLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("SLTriggered", GetType(String))
            dtTable.Columns.Add("TradedQty", GetType(Integer))
            dtTable.Columns.Add("PendingQty", GetType(Integer))
            dtTable.Columns.Add("OldOrderQty", GetType(Integer))
            dtTable.Columns.Add("ExchOrderId", GetType(String))
            dtTable.Columns.Add("ExchOrderTime", GetType(Integer))
            dtTable.Columns.Add("Status", GetType(String))
            dtTable.Columns.Add("Reason", GetType(String))
            dtTable.Columns.Add("AfterHours", GetType(String))
            dtTable.Columns.Add("AHProcess", GetType(String))
            dtTable.Columns.Add("PropriteryOrd", GetType(String))
            dtTable.Columns.Add("TerminalId", GetType(Integer))
            dtTable.Columns.Add("OrderFor", GetType(String))
            dtTable.Columns.Add("OldOrderStatus", GetType(String))
            dtTable.Columns.Add("OldRate", GetType(Decimal))
            dtTable.Columns.Add("OldPendingQty", GetType(Integer))
            dtTable.Columns.Add("OldDisclosedQty", GetType(Integer))
            dtTable.Columns.Add("OldWithSL", GetType(String))
            dtTable.Columns.Add("OldSLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("OldBrokerOrderId", GetType(Integer))
            dtTable.Columns.Add("OldOrderFor", GetType(String))
            dtTable.Columns.Add("UniqueOrderID", GetType(String))
            dtTable.Columns.Add("OrderValidity", GetType(Integer))
            dtTable.Columns.Add("OrderValidityUpTo", GetType(String))
            dtTable.Columns.Add("OldOrderValidity", GetType(Integer))
            dtTable.Columns.Add("OldOrderValidityUpTo", GetType(Date))
            dtTable.Columns.Add("ImgFlag", GetType(String))
            dtTable.Columns.Add("SMOSLLimitRate", GetType(Decimal))
            dtTable.Columns.Add("SMOProfitRate", GetType(Decimal))
            dtTable.Columns.Add("SMOSLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("SMOTrailingSL", GetType(Decimal))
            dtTable.Columns.Add("OldSMOSLLimitRate", GetType(Decimal))
            dtTable.Columns.Add("OldSMOProfitRate", GetType(Decimal))
            dtTable.Columns.Add("OldSMOSLTriggerRate", GetType(Decimal))
            dtTable.Columns.Add("OldSMOTrailingSL", GetType(Decimal))
            dtTable.Columns.Add("UniqueKey", GetType(String))
            dtTable.Columns.Add("MTFFlag", GetType(String))
            DS.Tables.Add(dtTable)
            getOrderHistoryDs = DS
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getOrderHistoryDs = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Every column of the Trade table is a String. Rows therefore accept any text, and numeric
    ''' fields such as Qty and Rate must be converted by whoever reads them.
    ''' </summary>
    Public Function getTradesEquityDS() As DataSet
        Try
            Dim DS As New DataSet()
            Dim dtTable As DataTable = New DataTable
            dtTable.TableName = "Trade"
            dtTable.Columns.Add("ClientCode", GetType(String))
            dtTable.Columns.Add("Exch", GetType(String))
            dtTable.Columns.Add("ExchType", GetType(String))
            dtTable.Columns.Add("ScripCode", GetType(String))
            dtTable.Columns.Add("ScripName", GetType(String))
            dtTable.Columns.Add("BuySell", GetType(String))
            dtTable.Columns.Add("Qty", GetType(String))
            dtTable.Columns.Add("Rate", GetType(String))
            dtTable.Columns.Add("OrgQty", GetType(String))
            dtTable.Columns.Add("PendingQty", GetType(String))
            dtTable.Columns.Add("ExchangeOrderID", GetType(String))
            dtTable.Columns.Add("ExchangeTradeID", GetType(String))
            dtTable.Columns.Add("ExchangeTradeTime", GetType(String))
            dtTable.Columns.Add("TradeType", GetType(String))
            dtTable.Columns.Add("delvIntra", GetType(String))
            dtTable.Columns.Add("Multiplier", GetType(String))
            dtTable.Columns.Add("UniqueKey", GetType(String))
            dtTable.Columns.Add("MTFFlag", GetType(String))
            DS.Tables.Add(dtTable)
            getTradesEquityDS = DS
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getTradesEquityDS = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads an XML file into a new DataSet, inferring the schema when the file carries none. A
    ''' missing file yields an empty DataSet with no tables rather than Nothing. On a parse failure,
    ''' whatever DS holds at that point is still returned, and only for paths containing MaxValue is
    ''' the bad file deleted and reseeded.
    ''' </summary>
    Public Function ReadFromXML(ByVal FileName As String) As DataSet
        Dim Xmlr As XmlReader
        Dim DS As DataSet = New DataSet
        Try
            If File.Exists(FileName) = False Then
                ReadFromXML = DS
                Exit Function
            End If
            ' Setting XmlResolver to Nothing stops the reader from fetching any external DTD or
            ' entity that the file refers to.
            Xmlr = New XmlTextReader(FileName) With {.XmlResolver = Nothing}
            DS.ReadXml(Xmlr)
            Xmlr.Close()
        Catch ex As Exception
            Xmlr.Close()
            ' This is a substring test on the full path. MaxValues.xml matches, and so would any
            ' other path that contains MaxValue.
            If FileName.IndexOf("MaxValue") >= 0 Then
                If File.Exists(FileName) Then
                    File.Delete(FileName)
                    CreateMaxXML()
                End If
            End If
        End Try
        ReadFromXML = DS
    End Function
    ''' <summary>
    ''' Being Shared, this lock covers every instance and every file. Only WriteInXML takes it;
    ''' ReadFromXML and the XmlTextWriter-based Create methods do not.
    ''' </summary>
    Shared _SyncObj As New ArrayList
    Private Function WriteInXML(ByVal DS As DataSet, ByVal FileName As String) As Boolean
        Try
            SyncLock _SyncObj.SyncRoot
                ' WriteXml replaces the whole file with the DataSet's current rows. Writes queued
                ' by the Thread_ methods wait here behind one another and behind synchronous
                ' writes.
                DS.WriteXml(FileName)
            End SyncLock
            WriteInXML = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            WriteInXML = False
        End Try
    End Function



    ''' <summary>
    ''' Builds an empty Holding table. BSECode, NSECode and ScripCode are Long, so codes beyond
    ''' Integer range fit, but the values must be numeric when rows are added.
    ''' </summary>
    Public Function getHoldingDs() As DataSet
        Try
            Dim DS As New DataSet()
            Dim dtTable As DataTable = New DataTable

            dtTable.TableName = "Holding"
            dtTable.Columns.Add("ClientCode", GetType(String))
            dtTable.Columns.Add("Qty", GetType(Integer))
            dtTable.Columns.Add("ScripName", GetType(String))
            dtTable.Columns.Add("BSECode", GetType(Long))
            dtTable.Columns.Add("NSECode", GetType(Long))
            dtTable.Columns.Add("ExchType", GetType(String))
            dtTable.Columns.Add("Exch", GetType(String))
            dtTable.Columns.Add("ScripCode", GetType(Long))
            dtTable.Columns.Add("UniqueKey", GetType(String))
            dtTable.Columns.Add("POAFlag", GetType(String))
            dtTable.Columns.Add("AvgRate", GetType(Decimal))
            dtTable.Columns.Add("PledgeQty", GetType(Integer))
            dtTable.Columns.Add("DPqty", GetType(Integer))
            DS.Tables.Add(dtTable)
            getHoldingDs = DS
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getHoldingDs = Nothing
        End Try
    End Function


End Class
