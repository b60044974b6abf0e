Imports System.Management

''' <summary>
''' A physical disk of this machine by its index, as the login's hard-disk detail reads it:
''' SerialNumber is Nothing when the system does not report one.
''' </summary>
Public Class DriveInfo
    Private m_iIndex As Integer

    Public Sub New(ByVal iIndex As Integer)
        m_iIndex = iIndex
    End Sub

    Public ReadOnly Property SerialNumber() As String
        Get
            Try
                Dim iDisk As Integer = 0
                For Each oDisk As ManagementObject In New ManagementClass("Win32_PhysicalMedia").GetInstances()
                    If iDisk = m_iIndex AndAlso Not oDisk("SerialNumber") Is Nothing Then Return oDisk("SerialNumber").ToString.Trim
                    iDisk += 1
                Next
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
            Return Nothing
        End Get
    End Property
End Class
