' Stand-in for Process.Start(fileName) under Mono, whose shell execution finds xdg-open but never
' runs it: a saved reading, the published link and the purchase page would not open. The file or
' address is handed to xdg-open (Debian xdg-utils), the desktop's opener, as Windows hands it to
' its shell.

Namespace Global.System.Diagnostics

    Public Class Process

        Public Shared Function Start(ByVal fileName As String) As Object
            Dim opener As New ProcessStartInfo("xdg-open", """" & fileName & """") With {.UseShellExecute = False}
            Dim framework As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")
            Return framework.GetMethod("Start", New Type() {GetType(ProcessStartInfo)}).Invoke(Nothing, New Object() {opener})
        End Function

    End Class

End Namespace
