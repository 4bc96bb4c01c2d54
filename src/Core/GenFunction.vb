Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction
        ''' <summary>
        ''' Appends one dated line to the log file that Web.config's appSettings name under
        ''' "LogFile", relative to the application's folder.
        ''' </summary>
        Public Sub AddToLogFile(message As String, exception As Exception, info1 As String, info2 As String)
            Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
            Dim line As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " | " & exception.GetType().FullName & ": " &
                                 exception.Message & " | " & info1 & " | " & info2
            File.AppendAllText(logFile, line.Replace(vbCr, "").Replace(vbLf, " ") & Environment.NewLine)
        End Sub
    End Class
End Namespace
