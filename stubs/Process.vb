' Stand-in for the desktop's opening of a folder or a document by Process.Start(path): Debian's
' Mono 6.8 does not hand such a path on to xdg-open (it raises "Access denied" or "Cannot find the
' specified file"), so this runs xdg-open itself. The rest goes to the real Process class.
Namespace Global.System.Diagnostics
    Public Class Process
        Private Shared ReadOnly Real As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")

        Public Shared Function Start(fileName As String) As Object
            Dim info As New ProcessStartInfo("xdg-open", """" & fileName.Replace("\", "/") & """") With {.UseShellExecute = False}
            Return Real.GetMethod("Start", {GetType(ProcessStartInfo)}).Invoke(Nothing, {info})
        End Function

        Public Shared Function GetProcessesByName(processName As String) As Object()
            Return Real.GetMethod("GetProcessesByName", {GetType(String)}).Invoke(Nothing, {processName})
        End Function
    End Class
End Namespace
