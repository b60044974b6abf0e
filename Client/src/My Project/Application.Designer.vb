Option Strict On
Option Explicit On

Namespace My

    ' The start: the Logs folder its logs are written into, the main window MainMDI (its Load
    ' opens the login), kept in frmMDI, with the MAC-address and scrip-master loaders the login waits for.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Global.System.IO.Directory.CreateDirectory(g_ErrLog)
            frmMDI = New Global.Client.MainMDI
            Me.MainForm = frmMDI
            ForMACAddress()
            LoadForMDI()
        End Sub

    End Class

End Namespace
