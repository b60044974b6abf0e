Partial Class QUAVOTRA
    Private components As System.ComponentModel.IContainer
    Friend WithEvents erpShowError As System.Windows.Forms.ErrorProvider
    Friend WithEvents erpShowRequired As System.Windows.Forms.ErrorProvider

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Try

            Me.components = New System.ComponentModel.Container
            Me.erpShowError = New System.Windows.Forms.ErrorProvider(Me.components)
            Me.erpShowRequired = New System.Windows.Forms.ErrorProvider(Me.components)
            CType(Me.erpShowError, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.erpShowRequired, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            CType(Me.erpShowError, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.erpShowRequired, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
