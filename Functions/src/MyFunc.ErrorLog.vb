Partial Public Class MyFunc

    ''' <summary>
    ''' Appends an entry to the program's error log of the day, Logs\ErrLog&lt;yyyyMMdd&gt;.txt beside
    ''' the executable, in the form the programs' own ErrorLog writes.
    ''' </summary>
    Public Shared Function ErrorLog(ByVal ClassNameFunctionName As String, ByVal ErrMessage As String) As Boolean
        Try
            Dim sErrMsg As String = vbCrLf + Format(Now, "dd-MMM-yyyy hh:mm:ss tt")
            sErrMsg = sErrMsg + ": " + Trim(ClassNameFunctionName) + " ---- " + vbCrLf
            sErrMsg = sErrMsg + ErrMessage + vbCrLf
            Dim sFolder As String = System.IO.Path.Combine(Application.StartupPath, "Logs")
            System.IO.Directory.CreateDirectory(sFolder)
            Return MyFileIO.WriteToFile(System.IO.Path.Combine(sFolder, "ErrLog" & Format(Now, "yyyyMMdd") & ".txt"), sErrMsg, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
