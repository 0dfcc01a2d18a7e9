' Stand-in for Process.Start(url), compiled into EnDoVip, whose MainForm opens the register page
' with it. Mono 6.8 finds xdg-open for an address but never runs it and throws "Cannot find the
' specified file", so here the address is handed to xdg-open directly.
Friend Class Process
    Public Shared Sub Start(ByVal url As String)
        System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & url & """") With {.UseShellExecute = False})
    End Sub
End Class
