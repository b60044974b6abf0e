''' <summary>
''' Shown instead of placing a Pay Later (MTF) order for a client whose account is not enabled for
''' the margin trading facility.
''' </summary>
Public Class PayLaterMTF
End Class
