' The constructor builds the designer controls, and Dispose releases the designer's component
' container before the base form. Fields hold tab colours and fonts, a WebBrowser, and a timestamp
' taken when the form is created.
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    Private _SyncObj1 As New ArrayList
    Private m_TabInfoColor As Color = Color.Yellow
    Private m_TabNormalFont As System.Drawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
    Private m_TabInfoFont As Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
    Private m_weboAuth As WebBrowser = New WebBrowser()
    Dim LastTimerTimeForTimer2 As DateTime = Now

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skipped when disposing is False or when no component container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
End Class
