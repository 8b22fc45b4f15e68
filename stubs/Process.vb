' Stand-in for one member of System.Diagnostics.Process, compiled in only off Windows: Mono's shell
' execute can't open a web address (Process.Start("http://...") throws Win32Exception "Cannot find
' the specified file"). This Process takes the place of Start(fileName) for http and https
' addresses and hands them to the desktop's opener, xdg-open (Debian's xdg-utils), which starts the
' browser; every other call is the framework's own Process.
Friend Class Process
    Inherits System.Diagnostics.Process

    Public Overloads Shared Function Start(fileName As String) As System.Diagnostics.Process
        If fileName.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse fileName.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            Return System.Diagnostics.Process.Start("xdg-open", fileName)
        End If
        Return System.Diagnostics.Process.Start(fileName)
    End Function
End Class
