' Stand-in for oLogger of Fenix_Logger_GT, the maker's error log (not to be had). Written from its caller
' (ELVEDOR Module1: PathLog set at start-up, e() from the unhandled-exception handler); each error is
' appended, with its stack frame, to LOG_ERRORES.TXT in the folder PathLog names.

Public Class oLogger

    Public Shared Property PathLog As String = ""

    Public Shared Sub e(ByVal texto As String, ByVal ex As Exception, ByVal frame As StackFrame)
        Dim carpeta As String = If(PathLog = "", AppDomain.CurrentDomain.BaseDirectory, PathLog)
        Dim registro As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & texto & vbCrLf &
            "Lugar: " & If(frame Is Nothing, "", frame.ToString().TrimEnd()) & vbCrLf &
            "Error: " & If(ex Is Nothing, "", ex.ToString()) & vbCrLf & vbCrLf
        IO.File.AppendAllText(IO.Path.Combine(carpeta, "LOG_ERRORES.TXT"), registro)
    End Sub

End Class
