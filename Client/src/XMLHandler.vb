' Persists the client's local data as XML files: scrip masters, group masters and details, price
' alerts, the activity log, order history, trades and max values. Reads go through ReadFromXML,
' which loads a file into a DataSet whose tables are inferred from the elements. Writes go through
' WriteInXML, which rewrites the whole file from a DataSet under one lock shared by all instances.
' The Create… methods build a file from scratch with XmlTextWriter, either from a flat
' comma-separated list consumed a fixed number of fields per record, or as one placeholder record
' that gives the file its columns. Price alerts and the activity log are also held in the global
' datasets g_PriceAlertDS and g_DSActivityLog: the Create…InXML methods reload them after writing,
' and the create…InDS methods append a row and then rewrite the file.
Imports System
Imports System.Xml
Imports System.Data
Imports System.IO
Imports Functions.ApplicationSettings


Public Class XMLHandler
    ''' <summary>
    ''' Paths are built once per instance from the application's startup folder; each Read…/Write…
    ''' pair below targets one of them, and every write replaces the whole file.
    ''' </summary>
    Private FScripMasterMF As String = System.Windows.Forms.Application.StartupPath & "\SchemeMasterMF.xml"
    Private FScripMaster As String = System.Windows.Forms.Application.StartupPath & "\ScripMaster.xml"
    Private FUserDefineGroupMaster As String = System.Windows.Forms.Application.StartupPath & "\UserDefineGroupMaster.xml"
    Private FUserDefineGroupDetails As String = System.Windows.Forms.Application.StartupPath & "\UserDefineGroupDetails.xml"
    Public FPriceAlert As String = System.Windows.Forms.Application.StartupPath & "\PriceAlert.xml"
    ''' <summary>
    ''' Unlike the other paths, the activity log lives under Subdirectory rather than the startup
    ''' folder.
    ''' </summary>
    Public FActivityLog As String = Subdirectory & "\ActivityLog.xml"

    Public FMaxValue As String = System.Windows.Forms.Application.StartupPath & "\MaxValues.xml"
    Public FOrderHistory As String = System.Windows.Forms.Application.StartupPath & "\OrderHistory.xml"
    Public FTradeEquity As String = System.Windows.Forms.Application.StartupPath & "\TradeEquity.xml"
    ''' <summary>
    ''' Shared by every instance, so its SyncRoot serialises all WriteInXML calls process-wide;
    ''' reads take no lock.
    ''' </summary>
    Private Shared _SyncObj As New ArrayList

    Public Function ReadFromMaxDate() As DataSet
        Return ReadFromXML(FMaxValue)
    End Function

    Public Function WriteInMaxDate(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FMaxValue)
    End Function
    Public Function ReadFromPriceAlert() As DataSet
        Return ReadFromXML(FPriceAlert)
    End Function
    Public Function WriteInPriceAlert(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FPriceAlert)
    End Function
    Public Function ReadFromGroupDetails() As DataSet
        Return ReadFromXML(FGroupDetails)
    End Function
    Public Function ReadFromUserDefineGroupDetails() As DataSet
        Return ReadFromXML(FUserDefineGroupDetails)
    End Function
    ''' <summary>
    ''' True sends the data to the predefined group-details file; False sends it to the user-defined
    ''' file, as WriteInUserDefineGroupDetails does.
    ''' </summary>
    Public Function WriteInGroupDetails(ByVal DS As DataSet, ByVal InPreDefine As Boolean) As Boolean
        If InPreDefine Then
            Return WriteInXML(DS, FGroupDetails)
        Else
            Return WriteInXML(DS, FUserDefineGroupDetails)
        End If
    End Function
    Public Function WriteInUserDefineGroupDetails(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FUserDefineGroupDetails)
    End Function
    Public Function ReadFromGroupMaster() As DataSet
        Return ReadFromXML(FGroupMaster)
    End Function
    Public Function ReadFromUserDefineGroupMaster() As DataSet
        Return ReadFromXML(FUserDefineGroupMaster)
    End Function
    ''' <summary>
    ''' The data goes to the user-defined group-master file, the one ReadFromUserDefineGroupMaster
    ''' reads.
    ''' </summary>
    Public Function WriteInGroupMaster(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FUserDefineGroupMaster)
    End Function
    Public Function ReadFromGHMaster() As DataSet
        Return ReadFromXML(FGroupHeaderMaster)
    End Function
    Public Function WriteInGHMaster(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FGroupHeaderMaster)
    End Function
    Public Function ReadFromScripMaster() As DataSet
        Return ReadFromXML(FScripMaster)
    End Function
    Public Function ReadFromScripMasterMF() As DataSet
        Return ReadFromXML(FScripMasterMF)
    End Function
    Public Function WriteInScripMaster(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FScripMaster)
    End Function
    ''' <summary>
    ''' The order-history, trade and activity-log helpers take their path from MyXMLHandler rather
    ''' than from this instance's own fields.
    ''' </summary>
    Public Function ReadFromOrderHistory() As DataSet
        Return ReadFromXML(MyXMLHandler.FOrderHistory)
    End Function
    Public Function ReadFromTradesEquity() As DataSet
        Return ReadFromXML(MyXMLHandler.FTradeEquity)
    End Function
    Public Function ReadFromActivityLog() As DataSet
        Return ReadFromXML(MyXMLHandler.FActivityLog)
    End Function
    Public Function WriteInActivityLog(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, MyXMLHandler.FActivityLog)
    End Function
    ''' <summary>
    ''' Appends one activity row to the first table of g_DSActivityLog and then rewrites the whole
    ''' activity-log file from that dataset. The table must already have ClientCode, ActivityTime
    ''' and ActivityMessage columns, which CreateActivityLogInXML provides by seeding the file and
    ''' reloading the dataset. Any exception, such as a missing table or column, is logged and gives
    ''' False.
    ''' </summary>
    Public Function createActivitylogInDS(ByVal Data As String, ByVal sClientCode As String, ByVal Dt As Date) As Boolean
        Try
            Dim DR As DataRow
            DR = g_DSActivityLog.Tables(0).NewRow()
            DR.Item("ClientCode") = sClientCode
            DR.Item("ActivityTime") = Dt
            DR.Item("ActivityMessage") = Data

            g_DSActivityLog.Tables(0).Rows.Add(DR)

            WriteInActivityLog(g_DSActivityLog)

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Data holds one alert as eight comma-separated fields, in the order Exch, ScripCode,
    ''' ScripName, Indicator, Rate, AlertDT, Message, Executed. Fewer than eight fields throws on
    ''' the index and returns False, fields past the eighth are ignored, and a comma inside Message
    ''' shifts the part after it into Executed.
    ''' </summary>
    Public Function createPriceAlertInDS(ByVal Data As String) As Boolean
        Try
            Dim PArr() As String
            PArr = Split(Data, ",")
            Dim DR As DataRow

            DR = g_PriceAlertDS.Tables(0).NewRow()
            DR.Item("Exch") = PArr(0)
            DR.Item("ScripCode") = PArr(1)
            DR.Item("ScripName") = PArr(2)
            DR.Item("Indicator") = PArr(3)
            DR.Item("Rate") = PArr(4)
            DR.Item("AlertDT") = PArr(5)
            DR.Item("Message") = PArr(6)
            DR.Item("Executed") = PArr(7)
            g_PriceAlertDS.Tables(0).Rows.Add(DR)
            ' Accepting changes marks the new row as unchanged, so the dataset holds no pending
            ' edits when it is written out.
            g_PriceAlertDS.Tables(0).AcceptChanges()
            g_PriceAlertDS.AcceptChanges()

            If Not WriteInPriceAlert(g_PriceAlertDS) Then Return False

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the activity-log file with a document holding exactly one Activity record, then
    ''' reloads g_DSActivityLog from it, so createActivitylogInDS finds a table with the three
    ''' activity columns to append to.
    ''' </summary>
    Public Function CreateActivityLogInXML(ByVal Data As String, ByVal sClientCode As String, ByVal Dt As Date) As Boolean

        ' Constructing the writer on a path creates or truncates that file at once; passing
        ' Nothing as the encoding writes UTF-8.
        Dim MyWriter As New XmlTextWriter(FActivityLog, Nothing)

        Try
            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()

                .WriteStartElement("ActivityLog")
                .WriteStartElement("Activity")
                .WriteElementString("ClientCode", sClientCode)
                ' CStr formats the date by the current culture, so the stored text, and how it
                ' parses back, depend on the machine's regional settings.
                .WriteElementString("ActivityTime", CStr(Dt))
                .WriteElementString("ActivityMessage", Data)

                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()

            End With
            MyWriter.Flush()
            MyWriter.Close()
            ' Reads back the file just written, which is why the writer must be closed first.
            g_DSActivityLog = ReadFromActivityLog()


            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the whole price-alert file from Data, a flat comma-separated list in which each
    ''' alert takes eight consecutive fields in the order shown below, then reloads g_PriceAlertDS
    ''' from the new file.
    ''' </summary>
    Public Function CreatePriceAlertInXML(ByVal Data As String) As Boolean
        Dim MyWriter As New XmlTextWriter(FPriceAlert, Nothing)
        '<PriceAlert>
        '     <Alert>
        '         <Exch>N</Exch>
        '         <ScripCode>123</ScripCode>
        '         <ScripName>ABCD</ScripName>
        '         <Indicator>></Indicator>
        '         <Rate>1234</Rate>
        '         <AlertDT>2005/01/01</AlertDT>
        '         <Message>test message</Message>
        '         <Executed>N</Executed>
        '     </Alert>

        Try
            Dim PArr() As String
            ' There is no escaping, so a value containing a comma becomes two fields and shifts
            ' every field after it.
            PArr = Split(Data, ",")

            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()

                .WriteStartElement("PriceAlert")
                ' Add the Alert elements
                Dim incr As Int16
                ' The index is advanced by hand seven times per alert inside the body, and the For
                ' step adds the eighth, so each pass starts at the next alert's Exch. With 16
                ' fields, passes start at 0 and 8; after the second pass incr is 16, past the
                ' upper bound of 15. A field count not divisible by eight throws on the last
                ' partial alert and returns False, leaving a truncated file.
                For incr = 0 To PArr.GetUpperBound(0)
                    .WriteStartElement("Alert")
                    .WriteElementString("Exch", PArr(incr))

                    incr += 1
                    .WriteElementString("ScripCode", PArr(incr))

                    incr += 1
                    .WriteElementString("ScripName", PArr(incr))

                    incr += 1
                    .WriteElementString("Indicator", PArr(incr))

                    incr += 1
                    .WriteElementString("Rate", PArr(incr))

                    incr += 1
                    .WriteElementString("AlertDT", PArr(incr))

                    incr += 1
                    .WriteElementString("Message", PArr(incr))

                    incr += 1
                    .WriteElementString("Executed", PArr(incr))

                    .WriteEndElement()
                Next
                'Complete the XML Document
                .WriteEndElement()
                .WriteEndDocument()

            End With
            MyWriter.Flush()
            MyWriter.Close()
            ' Refreshes the shared dataset so that createPriceAlertInDS appends to what is now on
            ' disk.
            g_PriceAlertDS = ReadFromPriceAlert()
            Return True
        Catch ex As Exception
            ' Closing here releases the file handle after a failed write.
            MyWriter.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the group-header file from Data as HeaderID,HeaderName pairs; for example
    ''' "1,Indices,2,Sector Performance" gives two GroupHeader elements, with IDs 1 and 2.
    ''' </summary>
    Public Function CreateGroupMasterHeader(ByVal Data As String) As Boolean
        Dim MyWriter As New XmlTextWriter(FGroupHeaderMaster, Nothing)

        '<GroupHeaderMaster>
        '   <GroupHeader>
        '      <HeaderID>1</HeaderID>
        '      <HeaderName>Indices</HeaderName>
        '   </ GroupHeader >
        '      <HeaderID>2</HeaderID>
        '      <HeaderName>Sector Performance</HeaderName>
        '   </ GroupHeader >
        '      <HeaderID>3</HeaderID>
        '      <HeaderName>Aggresive Buy</HeaderName>
        '   </ GroupHeader >
        '      <HeaderID>4</HeaderID>
        '      <HeaderName>Aggresive Sales</HeaderName>
        '      </GroupHeader>
        '</GroupHeaderMaster>
        Try
            Dim PArr() As String
            PArr = Split(Data, ",")

            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()

                .WriteStartElement("GroupHeaderMaster")
                ' Add the GroupHeader elements
                For i As Integer = 0 To PArr.GetUpperBound(0)
                    .WriteStartElement("GroupHeader")
                    .WriteElementString("HeaderID", PArr(i))

                    ' Moves to the name half of the pair; with the For step this consumes two
                    ' fields per pass, so an odd field count throws on the last index and returns
                    ' False.
                    i = i + 1
                    .WriteElementString("HeaderName", PArr(i))


                    .WriteEndElement()
                Next

                'Complete the XML Document
                .WriteEndElement()
                .WriteEndDocument()
            End With
            MyWriter.Flush()
            MyWriter.Close()
            Return True
        Catch ex As Exception
            MyWriter.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites one group-master file from Data as HeaderID,GroupName pairs, stamping every record
    ''' with the same owner, the GetDate() value and the given Scope.
    ''' </summary>
    Public Function CreateGroupMaster(ByVal Data As String, ByVal Scope As String, ByVal bUserDefineGroup As Boolean) As Boolean
        Dim sFileName As String = ""
        Dim sClient As String = ""
        Dim MyWriter As XmlTextWriter = Nothing
        Try
            ' User-defined groups go to their own file and are owned by g_OrderRequestCode;
            ' predefined groups go to the common file with owner "ALL".
            If bUserDefineGroup Then
                sFileName = FUserDefineGroupMaster
                sClient = g_OrderRequestCode
            Else
                sFileName = FGroupMaster
                sClient = "ALL"
            End If

            MyWriter = New XmlTextWriter(sFileName, Nothing)

            Dim PArr() As String
            PArr = Split(Data, ",")

            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()

                .WriteStartElement("GroupMaster")
                ' Add the GMaster elements
                For i As Integer = 0 To PArr.GetUpperBound(0)
                    .WriteStartElement("GMaster")
                    .WriteElementString("HeaderID", PArr(i))

                    ' Second field of the pair; two fields are consumed per pass, so an odd count
                    ' throws and returns False.
                    i = i + 1
                    .WriteElementString("GroupName", PArr(i))

                    .WriteElementString("ClientCode", sClient)

                    .WriteElementString("CreateDate", GetDate())

                    .WriteElementString("Scope", Scope)

                    .WriteEndElement()
                Next

                'Complete the XML Document
                .WriteEndElement()
                .WriteEndDocument()

            End With
            MyWriter.Flush()
            MyWriter.Close()
            Return True
        Catch ex As Exception
            ' The writer is created only inside the Try, so it may still be Nothing if choosing
            ' the path or opening the file failed.
            If MyWriter IsNot Nothing Then MyWriter.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes a MaxValues file with one placeholder MaxV record (Header Z, DateValue X), so that
    ''' reading it back yields a table with Header and DateValue columns; ReadFromXML calls this to
    ''' replace a file it could not read.
    ''' </summary>
    Public Function CreateMaxXML() As Boolean
        Dim MyWriter As New XmlTextWriter(FMaxValue, Nothing)
        Try
            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()
                .WriteStartElement("MaxValue")
                .WriteStartElement("MaxV")
                .WriteElementString("Header", "Z")
                .WriteElementString("DateValue", "X")

                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()
            End With
            MyWriter.Flush()
            MyWriter.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites one group-detail file from Data as GroupName,ScripCode pairs; for example
    ''' "G1,101,G1,102" gives two GDetail records for group G1. The file and owner are chosen by
    ''' IsUserDefineGroup, as in CreateGroupMaster.
    ''' </summary>
    Public Function CreateGroupDetail(ByVal Data As String, ByVal IsUserDefineGroup As Boolean) As Boolean
        Dim sFileName As String = ""
        Dim sClient As String = ""
        Dim MyWriter As XmlTextWriter = Nothing
        Try
            If IsUserDefineGroup Then
                sFileName = FUserDefineGroupDetails
                sClient = g_OrderRequestCode
            Else
                sFileName = FGroupDetails
                sClient = "ALL"
            End If

            MyWriter = New XmlTextWriter(sFileName, Nothing)

            Dim PArr() As String
            PArr = Split(Data, ",")

            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()

                .WriteStartElement("GroupDetail")
                ' Add GDetail elements
                For i As Integer = 0 To PArr.GetUpperBound(0)
                    .WriteStartElement("GDetail")
                    .WriteElementString("ClientCode", sClient)
                    .WriteElementString("GroupName", PArr(i))

                    ' Same pairing as the group master: an odd field count throws on the last
                    ' index and returns False.
                    i = i + 1
                    .WriteElementString("ScripCode", PArr(i))


                    .WriteElementString("AddDate", GetDate())

                    .WriteEndElement()
                Next

                'Complete the XML Document
                .WriteEndElement()
                .WriteEndDocument()

            End With
            MyWriter.Flush()
            MyWriter.Close()
            Return True
        Catch ex As Exception
            If MyWriter IsNot Nothing Then MyWriter.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Seeds the order-history file with a single placeholder Order whose elements define every
    ''' column, since DataSet.ReadXml infers the table's columns from the elements it finds.
    ''' </summary>
    Public Function CreateOrderHistory() As Boolean
        Dim MyWriter As New XmlTextWriter(FOrderHistory, Nothing)
        Try
            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()
                .WriteStartElement("OrderTable")
                .WriteStartElement("Order")
                .WriteElementString("ClientCode", "ZZZZZZ")
                .WriteElementString("OrderRequesterCode", "ZZZZZZ")
                ' Numeric arguments are converted to their string form, so 0 is written as the
                ' text "0".
                .WriteElementString("LocalOrderId", 0)
                .WriteElementString("LocalOrderTime", "10/10/2001")
                .WriteElementString("BrokerOrderId", 0)
                .WriteElementString("BrokerOrderTime", "10/10/2001")
                .WriteElementString("BrokerConfirmationTime", "10/10/2001")
                .WriteElementString("ExchRecvTime", "10/10/2001")
                .WriteElementString("RequestType", "P")
                .WriteElementString("Exch", "X")
                .WriteElementString("ExchType", "X")
                .WriteElementString("ScripCode", 0)
                .WriteElementString("ScripName", "ZZZZZZ")
                .WriteElementString("BuySell", "B")
                .WriteElementString("Qty", 0)
                .WriteElementString("DisclosedQty", 0)
                .WriteElementString("Rate", 0)

                .WriteElementString("AtMarket", "N")
                .WriteElementString("WithSL", "N")
                .WriteElementString("SLTriggerRate", 0)
                .WriteElementString("SLTriggered", "N")
                .WriteElementString("TradedQty", 0)
                .WriteElementString("PendingQty", 0)
                .WriteElementString("OldOrderQty", 0)
                .WriteElementString("ExchOrderId", 0)
                .WriteElementString("ExchOrderTime", 0)
                .WriteElementString("Status", "ZZZZZZ")
                .WriteElementString("Reason", "ZZZZZZ")
                .WriteElementString("ExchReplyCode", 0)
                .WriteElementString("ExchErrorCode", 0)
                .WriteElementString("ExchReasonCode", 0)
                .WriteElementString("AfterHours", "N")
                .WriteElementString("AHProcess", "N")
                .WriteElementString("PropriteryOrd", "N")
                .WriteElementString("TerminalID", 0)
                .WriteElementString("OrderFor", "D")
                .WriteElementString("OldOrderStatus", "ZZ")
                .WriteElementString("OldRate", 0)
                .WriteElementString("OldPendingQty", 0)
                .WriteElementString("OldDisclosedQty", 0)
                .WriteElementString("OldWithSL", "ZZ")
                .WriteElementString("OldSLTriggerRate", 0)
                .WriteElementString("OldBrokerOrderId", 0)
                .WriteElementString("OldOrderFor", "D")
                .WriteElementString("UniqueOrderID", "Z")
                .WriteElementString("OrderValidity", 0)
                .WriteElementString("OrderValidityUpTo", 0)

                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()
            End With
            MyWriter.Flush()
            MyWriter.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Seeds the trade file the same way, with one placeholder Trade whose elements become the
    ''' table's columns when the file is read.
    ''' </summary>
    Public Function CreateTradeEquity() As Boolean
        Dim MyWriter As New XmlTextWriter(FTradeEquity, Nothing)
        Try
            With MyWriter
                ' Sets format Properties
                .Indentation = 4            ' Number of indent characters
                .IndentChar = " "c          ' Type of indent character
                .Formatting = Formatting.Indented   ' Text format style

                'Start the XML Document
                .WriteStartDocument()
                .WriteStartElement("TradeTable")
                .WriteStartElement("Trade")
                .WriteElementString("ClientCode", "ZZZZZZ")
                .WriteElementString("Exch", "X")
                .WriteElementString("ExchType", "Z")
                .WriteElementString("ScripCode", 0)
                .WriteElementString("ScripName", "ZZZZZZ")
                .WriteElementString("BuySell", "B")
                .WriteElementString("Qty", 0)
                .WriteElementString("Rate", 0)
                .WriteElementString("OrgQty", 0)
                .WriteElementString("PendingQty", 0)
                .WriteElementString("ExchangeOrderID", 0)
                .WriteElementString("ExchangeTradeID", 0)
                .WriteElementString("ExchangeTradeTime", 0)
                .WriteElementString("TradeType", "ON")
                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()
            End With
            MyWriter.Flush()
            MyWriter.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads any of the files into a new DataSet, inferring tables and columns from the elements. A
    ''' missing or unreadable file is not reported; it yields an empty DataSet with no tables, so
    ''' callers that index Tables(0) must allow for that.
    ''' </summary>
    Public Function ReadFromXML(ByVal FileName As String) As DataSet
        'Code to create a new dataset 
        '<OrderTable>
        '     <Order>
        '         <ClientCode>123</ClientCode>
        '         <Stock_Tringger_Date>10/04/2005</Stock_Tringger_Date>
        '         <Local_Order_Id>10</Local_Order_Id>
        '         
        '     </Order>

        Dim MyReader As XmlTextReader = New XmlTextReader(FileName)
        ' With no resolver, the reader fetches no external DTDs or entities referenced by the
        ' file.
        MyReader.XmlResolver = Nothing
        Dim DS As New DataSet
        ' The reader is closed on both paths, so the file is not left open for the next write.
        Try
            'Read the xml file into the dataset 
            DS.ReadXml(MyReader)
            MyReader.Close()
        Catch ex As Exception
            MyReader.Close()
            ' Only a path containing "MaxValue" is repaired, by deleting the bad file and writing
            ' the placeholder. This call still returns the empty DataSet; only a later read sees
            ' the new file.
            If FileName.IndexOf("MaxValue") >= 0 Then
                If System.IO.File.Exists(FileName) = True Then
                    System.IO.File.Delete(FileName)
                    CreateMaxXML()
                End If
            End If
        End Try

        'Return the dataset 
        Return DS
    End Function
    ''' <summary>
    ''' Overwrites FileName with the dataset's data as XML; any failure, such as a locked file or a
    ''' bad path, is swallowed and reported as False.
    ''' </summary>
    Private Function WriteInXML(ByVal DS As DataSet, ByVal FileName As String) As Boolean
        Try
            ' The shared lock keeps two threads from running this write at the same time,
            ' whichever file or instance they use; it does not cover the Create… writers or any
            ' reader.
            SyncLock _SyncObj.SyncRoot
                DS.WriteXml(FileName)
            End SyncLock
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
