' Stand-in for the maker's error reporter (not to be had here): it writes one report line to
' standard error instead of sending it.
Public Class errors
    Public Shared Sub handle_error(ByVal ex As System.Exception, ByVal product As String, ByVal version As String, ByVal where As String)
        System.Console.Error.WriteLine("error report: " & product & " " & version & ": " & where & ": " & ex.ToString())
    End Sub
End Class
