Partial Public Class MainMDI
     Inherits System.Windows.Forms.Form


End Class
