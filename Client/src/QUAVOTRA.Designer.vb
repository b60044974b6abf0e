Partial Class QUAVOTRA
    Inherits System.Windows.Forms.TextBox

    Private components As System.ComponentModel.IContainer
    Friend WithEvents erpShowError As System.Windows.Forms.ErrorProvider
    Friend WithEvents erpShowRequired As System.Windows.Forms.ErrorProvider

    'NOTE: The following procedure is required by the Windows.Forms Form Designer
    'It can be modified using the Windows.Forms Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.erpShowError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.erpShowRequired = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.erpShowError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erpShowRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        CType(Me.erpShowError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erpShowRequired, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
