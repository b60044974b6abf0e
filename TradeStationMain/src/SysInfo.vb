' Reads operating-system and computer-system details through WMI once, at construction, and keeps
' them in private fields that the read-only properties return later, with OsName and SystemType
' reshaping the raw text. Both WMI queries run inside one Try, so a failure in the first query
' leaves every field Nothing, and a failure partway leaves the later fields Nothing. Separately,
' GetLetestFrameworkVersionFromRegistry reads the .NET Framework setup keys under HKLM, reached
' through the local host name, and builds a comma-terminated list of version prefixes.
Imports System.Management

Public Class SysInfo
    Dim objOSDetail As ManagementObjectSearcher
    Dim objCSDetail As ManagementObjectSearcher
    ''' <summary>
    ''' Shared loop variable for both WMI loops; each instance is disposed once its values are
    ''' copied out.
    ''' </summary>
    Dim objMO As ManagementObject
    Dim m_strComputerName As String, m_strManufacturer As String
    Dim m_StrModel As String, m_strOSName As String
    Dim m_strOSVersion As String, m_strSystemType As String
    Dim m_strTPM As String, m_strWindowsDir As String
    Dim m_UserName As String
    Public Sub New()
        Try
            objOSDetail = New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
            objCSDetail = New ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")
            Using colOS As ManagementObjectCollection = objOSDetail.Get()
            ' If the query returns several instances, each pass overwrites the fields, so the last
            ' instance's values are the ones kept.
            For Each objMO In colOS
                m_strOSName = objMO("name").ToString
                m_strOSVersion = objMO("version").ToString
                m_strComputerName = objMO("csname").ToString
                m_strWindowsDir = objMO("windowsdirectory").ToString
                objMO.Dispose()
            Next
            End Using
            Using colCS As ManagementObjectCollection = objCSDetail.Get()
            For Each objMO In colCS
                m_strManufacturer = objMO("manufacturer").ToString
                m_StrModel = objMO("model").ToString
                m_strSystemType = objMO("systemtype").ToString
                ' WMI reports TotalPhysicalMemory in bytes; it is kept as text, unconverted.
                m_strTPM = objMO("totalphysicalmemory").ToString
                objMO.Dispose()
            Next
            End Using
        Catch ex As Exception
            ' Any failure, such as a missing property whose ToString throws, is logged and leaves
            ' the unread fields Nothing.
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The searchers are disposed whether or not the queries succeed, since they are not
            ' needed after construction.
            If objOSDetail IsNot Nothing Then objOSDetail.Dispose()
            If objCSDetail IsNot Nothing Then objCSDetail.Dispose()
        End Try
    End Sub
    Public ReadOnly Property ComputerName()
        Get
            Return m_strComputerName
        End Get
    End Property
    Public ReadOnly Property Manufacturer()
        Get
            Return m_strManufacturer
        End Get
    End Property
    Public ReadOnly Property Model()
        Get
            Return m_StrModel
        End Get
    End Property
    Public ReadOnly Property OsName()
        Get
            Try
                ' WMI's Name looks like "Microsoft Windows 10 Pro|C:\WINDOWS|\Device\...", so only
                ' the part before the first "|" is returned; if the name was never read, the
                ' exception is swallowed and the property returns Nothing.
                Return m_strOSName.Split("|"c)(0)
            Catch ex As Exception
            End Try
        End Get
    End Property
    Public ReadOnly Property OSVersion()
        Get
            Return m_strOSVersion
        End Get
    End Property
    Public ReadOnly Property SystemType()
        Get
            Try
                ' Case-sensitive test: "X86-based PC" gives "32", while "x64-based PC" gives "64".
                ' If the value was never read, the property returns Nothing.
                If m_strSystemType.IndexOf("X86") >= 0 Then
                    Return "32"
                Else
                    Return "64"
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property
    Public ReadOnly Property TotalPhysicalMemory()
        Get
            Return m_strTPM
        End Get
    End Property
    Public ReadOnly Property WindowsDirectory()
        Get
            Return m_strWindowsDir
        End Get
    End Property
    Public Function GetLetestFrameworkVersionFromRegistry() As String
        Dim strVersion As String = ""

        Try


            ' The local machine's registry is opened through the remote-key API using this host's
            ' DNS name from GetComputerName.
            Using BaseKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, GetComputerName())
            Using RegistryKey As Microsoft.Win32.RegistryKey = BaseKey.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")
                For Each strSubKeyName As String In RegistryKey.GetSubKeyNames()
                    ' Only subkeys named like "v2.0.50727" or "v4" are treated as framework
                    ' versions.
                    If strSubKeyName.StartsWith("v") Then
                        Using RegistrySubKey As Microsoft.Win32.RegistryKey = RegistryKey.OpenSubKey(strSubKeyName)

                        Dim Version As String = DirectCast(RegistrySubKey.GetValue("Version", ""), String)
                        Dim SP As String = RegistrySubKey.GetValue("SP", "").ToString
                        Dim Builder As String = RegistrySubKey.GetValue("Install", "").ToString

                        ' A key without an Install value is listed unconditionally, trimmed to
                        ' four characters, so "v2.0.50727" becomes "v2.0,".
                        If Builder = "" Then
                            If Len(strSubKeyName) > 4 Then
                                strVersion = strVersion & strSubKeyName.Substring(0, 4) & ","
                            Else
                                strVersion = strVersion & strSubKeyName & ","

                            End If

                        Else
                            ' A key that has an Install value is listed only when it also has a
                            ' non-empty SP value and Install is "1".
                            If SP <> "" AndAlso Builder = "1" Then
                                If Len(strSubKeyName) > 4 Then
                                    strVersion = strVersion & strSubKeyName.Substring(0, 4) & ","
                                Else
                                    strVersion = strVersion & strSubKeyName & ","

                                End If

                            End If
                        End If
                        End Using
                    End If
                Next
            End Using
            End Using
            ' The result keeps a trailing comma, e.g. "v2.0,v3.5,", and is empty when no key
            ' qualifies; on error, whatever was collected so far is returned.
            Return strVersion
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return strVersion
        End Try

    End Function
    Private Function GetComputerName() As String
        Try
            ' If the lookup fails, the error is logged and the function returns Nothing.
            Return System.Net.Dns.GetHostName()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

End Class
