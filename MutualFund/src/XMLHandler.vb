' Stores the program's scheme master, group lists, price alerts and max-value data as XML files in
' the start folder, and reads them back as DataSets. Thin paired wrappers send each fixed path to
' the shared ReadFromXML and WriteInXML helpers, so callers never pass paths themselves. The
' Create methods build starter documents with XmlTextWriter, either from comma-separated strings
' or from placeholder values, so a DataSet has rows and columns to load before the first real
' save. When the max-values file cannot be parsed, ReadFromXML deletes it and calls CreateMaxXML
' to write a fresh one.
Imports System.Xml
Imports System.IO

Public Class XMLHandler
    ''' <summary>
    ''' Each path is built once per instance from Application.StartupPath, so every file sits next
    ''' to the executable; the first three are private, the rest can be read or changed by callers.
    ''' </summary>
    Dim FScripMaster As String = Application.StartupPath & "\SchemeMasterMF.xml"
    Dim FUserDefineGroupMaster As String = Application.StartupPath & "\UserDefineGroupMasterMF.xml"
    Dim FUserDefineGroupDetails As String = Application.StartupPath & "\UserDefineGroupDetailsMF.xml"
    Public FPriceAlert As String = Application.StartupPath & "\PriceAlert.xml"
    Public FMaxValue As String = Application.StartupPath & "\MaxValues.xml"
    Public FOrderHistory As String = Application.StartupPath & "\OrderHistory.xml"
    Public FTradeEquity As String = Application.StartupPath & "\TradeEquity.xml"
    Public FExerciseHistory As String = Application.StartupPath & "\ExHistory.xml"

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
    ''' InPreDefine picks the target: True saves to the predefined group details path, False to the
    ''' user-defined path, which matches what WriteInUserDefineGroupDetails does.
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
    Public Function ReadFromUserDefineGroupMaster() As DataSet
        Return ReadFromXML(FUserDefineGroupMaster)
    End Function
    Public Function WriteInGroupMaster(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FUserDefineGroupMaster)
    End Function
    Public Function ReadFromScripMaster() As DataSet
        Return ReadFromXML(FScripMaster)
    End Function
    Public Function WriteInScripMaster(ByVal DS As DataSet) As Boolean
        Return WriteInXML(DS, FScripMaster)
    End Function
    ''' <summary>
    ''' Data is a flat comma list of alternating ID and name, so "1,Banking,2,Pharma" yields two
    ''' GroupHeader elements; the file is replaced, not appended to.
    ''' </summary>
    Public Function CreateGroupMasterHeader(ByVal Data As String) As Boolean
        Dim xmlWriter As XmlTextWriter
        ' The writer is opened before the Try, so a failure to create the file reaches the caller
        ' as an exception rather than a False result.
        xmlWriter = New XmlTextWriter(FGroupHeaderMaster, Nothing)
        Dim strstringArray As String()

        Try
            strstringArray = Split(Data, ",")
            With xmlWriter
                .Indentation = 4
                .IndentChar = CChar(" ")
                .Formatting = Formatting.Indented

                .WriteStartDocument()
                .WriteStartElement("GroupHeaderMaster")
                For i As Integer = 0 To strstringArray.GetUpperBound(0)
                    .WriteStartElement("GroupHeader")
                    .WriteElementString("HeaderID", strstringArray(i))
                    ' Advancing i here consumes the name, and Next adds one more, so each pass
                    ' reads exactly one ID/name pair. With an odd item count the name read goes
                    ' past the array end, the Catch closes the writer and the method returns
                    ' False.
                    i = i + 1
                    .WriteElementString("HeaderName", strstringArray(i))
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteEndDocument()
            End With
            xmlWriter.Flush()
            xmlWriter.Close()
            Return True
        Catch ex As Exception
            If xmlWriter IsNot Nothing Then xmlWriter.Close()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' bUserDefineGroup chooses both the file and the ClientCode, either g_OrderRequestCode or the
    ''' literal "ALL"; every record gets the same Scope and GetDate value.
    ''' </summary>
    Public Function CreateGroupMaster(ByVal Data As String, ByVal Scope As String, ByVal bUserDefineGroup As Boolean) As Boolean
        Dim xmlWriter As XmlTextWriter
        Dim strstringArray As String()
        Dim File As String = ""
        Dim ClientCode As String = ""

        Try
            If bUserDefineGroup Then
                File = FUserDefineGroupMaster
                ClientCode = g_OrderRequestCode
            Else
                File = FGroupMaster
                ClientCode = "ALL"
            End If
            ' Unlike CreateGroupMasterHeader, the writer opens inside the Try, so an unwritable
            ' path returns False.
            xmlWriter = New XmlTextWriter(File, Nothing)
            strstringArray = Split(Data, ",")
            With xmlWriter
                .Indentation = 4
                .IndentChar = CChar(" ")
                .Formatting = Formatting.Indented

                .WriteStartDocument()
                .WriteStartElement("GroupMaster")
                For i As Integer = 0 To strstringArray.GetUpperBound(0)
                    .WriteStartElement("GMaster")
                    .WriteElementString("HeaderID", strstringArray(i))
                    ' Same pair stepping as the header file: "5,Large Cap" gives HeaderID 5 and
                    ' GroupName Large Cap.
                    i = i + 1
                    .WriteElementString("GroupName", strstringArray(i))
                    .WriteElementString("ClientCode", ClientCode)
                    .WriteElementString("CreateDate", GetDate)
                    .WriteElementString("Scope", Scope)
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteEndDocument()
            End With
            xmlWriter.Flush()
            xmlWriter.Close()
            Return True
        Catch ex As Exception
            If xmlWriter IsNot Nothing Then xmlWriter.Close()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Seeds the max-values file with a single MaxV row of placeholder Header and DateValue, so a
    ''' later ReadFromXML infers a table with those two columns before real values are saved.
    ''' </summary>
    Public Function CreateMaxXML() As Boolean
        Dim xmlWriter As XmlTextWriter

        xmlWriter = New XmlTextWriter(FMaxValue, Nothing)

        Try
            xmlWriter.Indentation = 4
            xmlWriter.IndentChar = CChar(" ")
            xmlWriter.Formatting = Formatting.Indented

            With xmlWriter
                .WriteStartDocument()

                .WriteStartElement("MaxValue")
                    .WriteStartElement("MaxV")
                        .WriteElementString("Header", "Z")
                        .WriteElementString("DateValue", "X")
                    .WriteEndElement()
                .WriteEndElement()
                .WriteEndDocument()
            End With

            xmlWriter.Flush()
            xmlWriter.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Data is read in groups of three: "Growth,1234,B" becomes one GDetail with GroupName Growth,
    ''' Schemecode 1234 and Exch B. A count that is not a multiple of three runs past the array end
    ''' and returns False.
    ''' </summary>
    Public Function CreateGroupDetail(ByVal Data As String, ByVal IsUserDefineGroup As Boolean) As Boolean
        Dim xmlWriter As XmlTextWriter
        Dim strstringArray As String()
        Dim File As String = ""
        Dim ClientCode As String = ""

        Try
            If IsUserDefineGroup Then
                File = FUserDefineGroupDetails
                ClientCode = g_OrderRequestCode
            Else
                File = FGroupDetails
                ClientCode = "ALL"
            End If
            xmlWriter = New XmlTextWriter(File, Nothing)
            strstringArray = Split(Data, ",")
            With xmlWriter
                .Indentation = 4
                .IndentChar = CChar(" ")
                .Formatting = Formatting.Indented

                .WriteStartDocument()
                .WriteStartElement("GroupDetail")
                For i As Integer = 0 To strstringArray.GetUpperBound(0)
                    .WriteStartElement("GDetail")
                    .WriteElementString("ClientCode", ClientCode)
                    .WriteElementString("GroupName", strstringArray(i))
                    ' Each pass advances i twice here and once more at Next, consuming one full
                    ' triple.
                    i = i + 1
                    .WriteElementString("Schemecode", strstringArray(i))
                    i = i + 1
                    .WriteElementString("Exch", strstringArray(i))
                    .WriteElementString("AddDate", GetDate)
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteEndDocument()
            End With
            xmlWriter.Flush()
            xmlWriter.Close()
            Return True
        Catch ex As Exception
            If xmlWriter IsNot Nothing Then xmlWriter.Close()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes one ExOrder row of placeholders so loading the file as a DataSet infers every order
    ''' column; the numeric zeros end up in the XML as the text "0".
    ''' </summary>
    Public Function CreateExerciseHistory() As Boolean
        Dim xmlWriter As XmlTextWriter

        xmlWriter = New XmlTextWriter(FExerciseHistory, Nothing)

        Try
            xmlWriter.Indentation = 4
            xmlWriter.IndentChar = CChar(" ")

            With xmlWriter
                .WriteStartDocument()

                .WriteStartElement("ExerciseTable")
                    .WriteStartElement("ExOrder")
                        .WriteElementString("ClientCode", "ZZZZZZ")
                        .WriteElementString("OrderRequesterCode", "YYYYYYY")
                        .WriteElementString("LocalOrderID", 0)
                        .WriteElementString("BrokerOrderId", 0)
                        .WriteElementString("BrokerOrderTime", 0)
                        .WriteElementString("RequestType", "X")
                        .WriteElementString("Exch", "X")
                        .WriteElementString("ExchType", "X")
                        .WriteElementString("ScripCode", 0)
                        .WriteElementString("ScripName", "YYYYYYY")
                        .WriteElementString("Exercise", "X")
                        .WriteElementString("Qty", 0)
                        .WriteElementString("OldOrderQty", 0)
                        .WriteElementString("ExchOrderId", 0)
                        .WriteElementString("ExchOrderTime", 0)
                        .WriteElementString("Status", "YYYYYYY")
                        .WriteElementString("Reason", "YYYYYYY")
                        .WriteElementString("ExchReplyCode", 0)
                        .WriteElementString("ExchErrorCode", 0)
                        .WriteElementString("ExchReasonCode", 0)
                        .WriteElementString("OldOrderStatus", "ZZ")
                        .WriteElementString("OLDExercise", 0)
                        .WriteElementString("OldBrokerOrderID", 0)
                    .WriteEndElement()
                .WriteEndElement()
                .WriteEndDocument()
            End With

            xmlWriter.Flush()
            xmlWriter.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty DataSet when the file does not exist, so callers get no tables rather than
    ''' an error in that case.
    ''' </summary>
    Public Function ReadFromXML(ByVal FileName As String) As DataSet
        Dim objXMLReader As XmlReader = Nothing
        Dim objDs As New DataSet()

        Try
            If Not System.IO.File.Exists(FileName) Then
                Return objDs
            End If
            Dim objTextReader As New XmlTextReader(FileName)
            ' With no resolver, external resources named in the file, such as a DTD, are not
            ' fetched while reading.
            objTextReader.XmlResolver = Nothing
            objXMLReader = objTextReader
            ' ReadXml infers the tables and columns from the element layout, for example one
            ' GMaster table from the group master file.
            objDs.ReadXml(objXMLReader)
            objXMLReader.Close()
        Catch ex As Exception
            objXMLReader.Close()
            ' Only paths containing "MaxValue", which matches MaxValues.xml, are deleted and
            ' rebuilt with placeholders; other files that fail to parse stay on disk and the
            ' DataSet is returned as far as it was filled.
            If FileName.IndexOf("MaxValue") >= 0 AndAlso System.IO.File.Exists(FileName) Then
                System.IO.File.Delete(FileName)
                CreateMaxXML()
            End If
        End Try
        Return objDs
    End Function

    ''' <summary>
    ''' WriteXml replaces the whole file with the DataSet's current contents; any error, including a
    ''' Nothing DataSet, is turned into False.
    ''' </summary>
    Private Function WriteInXML(ByVal DS As DataSet, ByVal FileName As String) As Boolean
        Try
            DS.WriteXml(FileName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
