' Stand-in for the phone's shell, where starting an address opens it in the browser. Mono 6.8's
' shell execute finds xdg-open for an address and then gives up without running it ("Cannot find
' the specified file"). The programs' unqualified Process.Start binds to this type, which stands in
' the global namespace ahead of the imported System.Diagnostics.Process: an http or https address
' goes to the desktop's browser through xdg-open, run as a plain program; any other start, such as
' the screener's start of the settings program, is handed on unchanged.
Public Class Process
    Public Shared Function Start(ByVal info As Diagnostics.ProcessStartInfo) As Diagnostics.Process
        If info.FileName.StartsWith("http://") Or info.FileName.StartsWith("https://") Then
            Return Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdg-open", """" & info.FileName & """") With {.UseShellExecute = False})
        End If
        Return Diagnostics.Process.Start(info)
    End Function
End Class
