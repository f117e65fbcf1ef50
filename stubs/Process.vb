' Stand-in for System.Diagnostics.Process.Start(fileName), the one member of Process the prints
' call, compiled into the program when it is not built on Windows. Mono refuses to start a
' document ("Access denied"); this hands the file to the desktop's document opener, xdg-open
' (Debian's xdg-utils), and returns at once, so the PDF opens in the user's viewer.
Namespace Global.System.Diagnostics
    Public Class Process
        Public Shared Function Start(ByVal fileName As String) As Process
            Shell("xdg-open """ & fileName & """")
            Return Nothing
        End Function
    End Class
End Namespace
