Public Module WEB_LIB
    ''' <summary>
    ''' Opens the address (a web address or a local page) in the system's browser, through xdg-open.
    ''' A local page's path may be written with backslashes; they become this system's separator.
    ''' </summary>
    Public Sub OpenWebBrowser(ByVal url As String)
        System.Diagnostics.Process.Start("xdg-open", Chr(34) & url.Replace("\"c, IO.Path.DirectorySeparatorChar) & Chr(34))
    End Sub
End Module
