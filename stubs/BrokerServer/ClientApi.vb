' Stands in for the broker's web service as 011_Client (the older Trader Terminal) calls it: its
' binary login LoginRequestNew1, the indices snapshot, the manager's mapped clients, the broadcast
' server change, and the files of its download folders: its scrip masters (www/Download/TTADVClient/
' ScripMaster*.bin) and the default market-watch groups (www/download/Group*.xml).
' Answers come from the store (users.csv, scrips.csv, the feed's ticks.csv); the binary replies are
' written in the byte layout of 011's Custom structures.
Public Class ClientApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property
    ' The feed stand-in (stubs/BrokerFeed) serves the broadcast and interactive links on this host.
    Private Const FeedIP As String = "127.0.0.1"
    Private Shared ReadOnly m_LastLogin As New Dictionary(Of String, Date)

    Private Shared Function Seconds1980(ByVal d As Date) As UInteger
        Return CUInt(Math.Max(0, (d - New Date(1980, 1, 1)).TotalSeconds))
    End Function

    Private Shared Sub Put(ByVal b() As Byte, ByVal offset As Integer, ByVal text As String, ByVal length As Integer)
        Encoding.ASCII.GetBytes(text.PadRight(length).Substring(0, length)).CopyTo(b, offset)
    End Sub

    ''' <summary>MSG_HEADER2 (Int32 length, UInt16 code, Int16 record count) and the records.</summary>
    Private Shared Function Records(ByVal code As UShort, ByVal recs As List(Of Byte())) As Byte()
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(8 + recs.Sum(Function(r) r.Length)) : w.Write(code) : w.Write(CShort(recs.Count))
        For Each r As Byte() In recs
            w.Write(r)
        Next
        Return ms.ToArray
    End Function

    ''' <summary>Answers one of 011's web methods, or returns Nothing when the name is not one of them.</summary>
    Public Shared Function Invoke(ByVal name As String, ByVal op As XElement) As Object
        Dim p As List(Of String) = op.Elements.Select(Function(e) e.Value).ToList
        Dim ns As String = op.Name.NamespaceName
        If Not File.Exists(Path.Combine(D.DataDir, "www", "download", "GroupDetails.xml")) Then WriteDownloads()
        Select Case name
            Case "LoginRequestNew1"
                If ns = "http://trading.example/" Then Return Login(Convert.FromBase64String(p(0)))
            Case "GetIndiceValue"
                If ns = "http://tradedesk.example/" Then Return Indices()
            Case "MappedClientsRequestNew"
                ' MappedClients_Data: the 10-byte client code of each client of the manager or dealer
                Return Records(55, D.MappedClients(p(0)).Select(Function(c) Encoding.ASCII.GetBytes(c.PadRight(10).Substring(0, 10))).ToList)
            Case "GetLatestScripChanges", "getNewlyAddScrip"
                ' LatestScripChange / new scrip records: the store keeps no history of its master, so none
                Return Records(6, New List(Of Byte()))
            Case "CheckBlockSellNew", "BAQT_LinkNew"
                ' no block, sell-only flag or notice is kept for a client
                Return ""
            Case "ChangeBCASTServerIP"
                ' local and public address of the broadcast server
                Return FeedIP & "|" & FeedIP
        End Select
        Return Nothing
    End Function

    ''' <summary>The 131-byte ClientLoginRequestEnc after the 4-byte header, encrypted with the
    ''' terminal's Rijndael key: client code (10) and password (12) lead it. The reply is a
    ''' ClientLoginResponse of 240 bytes (Success 0, or 255 with the reason in Msg).</summary>
    Private Shared Function Login(ByVal req() As Byte) As Byte()
        Dim aes As New Security.Cryptography.RijndaelManaged
        Dim plain() As Byte = aes.CreateDecryptor(Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES"), Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")).TransformFinalBlock(req, 4, req.Length - 4)
        Dim code As String = Encoding.ASCII.GetString(plain, 0, 10).Trim(" "c, ChrW(0)), pw As String = Encoding.ASCII.GetString(plain, 10, 12).Trim(" "c, ChrW(0))
        ' 011's password box types in capitals (CaseType UPPER), so its passwords are compared without case
        Dim u As DataRow = D.FindUser(code)
        If u IsNot Nothing AndAlso Not String.Equals(CStr(u("Password")), pw, StringComparison.OrdinalIgnoreCase) Then u = Nothing
        Program.Log("011 login " & code & ": " & If(u Is Nothing, "refused", "accepted"))
        Dim b(239) As Byte
        BitConverter.GetBytes(CShort(b.Length)).CopyTo(b, 0) : BitConverter.GetBytes(CUShort(2)).CopyTo(b, 2)
        BitConverter.GetBytes(Now.ToOADate).CopyTo(b, 8)
        BitConverter.GetBytes(Today.ToOADate).CopyTo(b, 208)
        If u Is Nothing Then
            b(4) = 255
            Put(b, 150, "Invalid client code or password", 50)
            Return b
        End If
        D.OpenSession(u)
        Dim last As Date = Now
        SyncLock m_LastLogin
            If m_LastLogin.ContainsKey(CStr(u("LoginId"))) Then last = m_LastLogin(CStr(u("LoginId")))
            m_LastLogin(CStr(u("LoginId"))) = Now
        End SyncLock
        Put(b, 16, last.ToString("dd-MMM-yyyy HH:mm:ss"), 50)
        Put(b, 66, FeedIP, 15) : Put(b, 81, FeedIP, 15) : BitConverter.GetBytes(CUShort(9001)).CopyTo(b, 96)
        Put(b, 98, "239.1.1.1", 15) : BitConverter.GetBytes(CUShort(9003)).CopyTo(b, 114)
        Put(b, 116, FeedIP, 15) : Put(b, 131, FeedIP, 15) : BitConverter.GetBytes(CUShort(9002)).CopyTo(b, 146)
        BitConverter.GetBytes(CUShort(CInt(u("ClientType")))).CopyTo(b, 148)
        Put(b, 150, "Welcome " & CStr(u("Name")), 50)
        ' the password was last changed when the user file was last written
        BitConverter.GetBytes(Seconds1980(File.GetLastWriteTime(Path.Combine(D.DataDir, "users.csv")))).CopyTo(b, 200)
        BitConverter.GetBytes(Seconds1980(last)).CopyTo(b, 204)
        ' no machine binding is kept: logins are allowed from any machine (PLMsAllowed 2); bulk orders and running account allowed
        b(221) = 2 : b(222) = 1 : b(223) = 1
        Put(b, 224, "", 15)
        Return b
    End Function

    ''' <summary>NSEIndices records (IndexID, seconds from 6 AM, value and first value of the day in
    ''' paise) of the index rows of the feed's ticks.csv, the last row of each index.</summary>
    Private Shared Function Indices() As Byte()
        Dim f As String = Path.Combine(D.DataDir, "ticks.csv")
        Dim last As New Dictionary(Of Integer, String()), first As New Dictionary(Of Integer, String())
        If File.Exists(f) Then
            For Each l As String In File.ReadAllLines(f).Skip(1)
                Dim v() As String = l.Split(","c)
                If v.Length < 10 OrElse v(9).Trim = "" Then Continue For
                If Not first.ContainsKey(CInt(v(9))) Then first(CInt(v(9))) = v
                last(CInt(v(9))) = v
            Next
        End If
        Dim recs As New List(Of Byte())
        For Each k As Integer In last.Keys
            Dim r(15) As Byte
            r(0) = CByte(k)
            BitConverter.GetBytes(CUShort(Math.Max(0, (TimeSpan.Parse(last(k)(0)) - TimeSpan.FromHours(6)).TotalSeconds))).CopyTo(r, 2)
            BitConverter.GetBytes(CUInt(Decimal.Parse(last(k)(4), Globalization.CultureInfo.InvariantCulture) * 100)).CopyTo(r, 4)
            BitConverter.GetBytes(CUInt(Decimal.Parse(first(k)(4), Globalization.CultureInfo.InvariantCulture) * 100)).CopyTo(r, 12)
            recs.Add(r)
        Next
        Return Records(25, recs)
    End Function

    ''' <summary>The scrip masters and the default groups 011 downloads: one header and one group per
    ''' segment of the scrip master, holding its scrips (GroupHeaderMaster.xml, GroupMaster.xml, GroupDetails.xml).</summary>
    Private Shared Sub WriteDownloads()
        ' the masters as 011's ReadMasters takes them: each segment a DataSetCodec of its rows
        Dim master As String = Path.Combine(D.DataDir, "www", "Download", "TTADVClient")
        Directory.CreateDirectory(master)
        For Each m As String In "NseCash:NC,NseFO:ND,BseCash:BC,Currency:NU,MDComm:MD".Split(","c)
            Dim ds As New DataSet : ds.Tables.Add(D.MasterTable(m(m.Length - 2), m(m.Length - 1)))
            ' 011 finds a derivative's kind in Series too (XX for a future, as SetExpiries looks them up)
            For Each r As DataRow In ds.Tables(0).Rows
                If r("Series") Is DBNull.Value AndAlso m.EndsWith("D") Then r("Series") = r("CpType")
            Next
            File.WriteAllBytes(Path.Combine(master, "ScripMaster" & m.Split(":"c)(0) & ".bin"), Store.Codec(ds))
        Next
        Dim dir As String = Path.Combine(D.DataDir, "www", "download")
        Directory.CreateDirectory(dir)
        Dim segs As List(Of String) = D.Scrips.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Exch")) & CStr(r("ExchType"))).Distinct.ToList
        Dim h As New XElement("GroupHeaderMaster"), g As New XElement("GroupMaster"), dt As New XElement("GroupDetail")
        For i As Integer = 0 To segs.Count - 1
            Dim seg As String = segs(i)
            Dim nm As String = If(seg(0) = "N"c, "NSE", If(seg(0) = "B"c, "BSE", If(seg(0) = "M"c, "MCX", seg(0).ToString))) & " " & If(seg(1) = "C"c, "Cash", If(seg(1) = "D"c, "Derivatives", "Currency"))
            h.Add(New XElement("GroupHeader", New XElement("HeaderID", i + 1), New XElement("HeaderName", nm)))
            g.Add(New XElement("GMaster", New XElement("HeaderID", i + 1), New XElement("GroupName", nm), New XElement("ClientCode", "ALL"), New XElement("CreateDate", Today.ToString("dd-MMM-yyyy")), New XElement("Scope", "D")))
            For Each s As DataRow In D.Scrips.Rows
                If CStr(s("Exch")) & CStr(s("ExchType")) = seg Then dt.Add(New XElement("GDetail", New XElement("ClientCode", "ALL"), New XElement("GroupName", nm), New XElement("ScripCode", s("ScripCode")), New XElement("AddDate", Today.ToString("dd-MMM-yyyy"))))
            Next
        Next
        h.Save(Path.Combine(dir, "GroupHeaderMaster.xml")) : g.Save(Path.Combine(dir, "GroupMaster.xml")) : dt.Save(Path.Combine(dir, "GroupDetails.xml"))
    End Sub
End Class
