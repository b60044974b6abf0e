''' <summary>
''' Exposes the folder containing the running executable as a module-wide value.
''' </summary>
Module FileName
    Public gAppPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)

#Region "Exterme file name"
#End Region
End Module
