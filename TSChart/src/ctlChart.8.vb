' Registers or unregisters a COM server DLL by loading it, finding its self-registration export
' and calling it. It also declares the delegate types for chart-type-change and error events. The
' Finally block frees the library on every exit path of RegisterServer.
Imports AxSTOCKCHARTXLib
Imports System.Resources

Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl

    Public Class RegCOMServer
        Private Const ERROR_SUCCESS As Short = 0

        Private Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer
        Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
        Private Declare Function GetProcAddress Lib "kernel32" (ByVal hModule As Integer, ByVal lpProcName As String) As Integer
        Private Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hWnd As Integer, ByVal Msg As UInteger, ByVal wParam As UIntPtr, ByVal lParam As IntPtr) As Integer

        Public Function RegisterServer(ByRef DllServerPath As String, ByRef bRegister As Boolean) As Boolean
            Dim hModule As Integer
            Try
                hModule = LoadLibrary(DllServerPath)
                ' A zero handle means the DLL could not be loaded, and FreeLibrary still runs with
                ' it.
                If hModule = 0 Then Return False
                Dim procAddress As Integer
                If bRegister Then
                    procAddress = GetProcAddress(hModule, "DllRegisterServer")
                Else
                    procAddress = GetProcAddress(hModule, "DllUnregisterServer")
                End If
                ' A zero address means the requested export is absent, so nothing is called.
                If procAddress = 0 Then Return False
                ' CallWindowProc calls the export through its raw address with zero arguments.
                ' Only a result of 0 counts as success.
                If CallWindowProc(procAddress, 0, 0, UIntPtr.Zero, IntPtr.Zero) = ERROR_SUCCESS Then
                    Return True
                End If
                Return False
            Catch ex As Exception
                Throw ex
            Finally
                FreeLibrary(hModule)
            End Try
        End Function
    End Class

    Public Delegate Sub ChartTypeChangeEventHandler(ByVal p_ChartType As ctlChart.eChartType)
    Public Delegate Sub OnErrorEventHandler(ByVal StackTrace As String, ByVal ErrMsg As String)

End Class
