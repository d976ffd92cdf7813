Public Module WEB_LIB
    ''' <summary>
    ''' Opens the address (a web address or a local page) in the system's browser.
    ''' </summary>
    Public Sub OpenWebBrowser(ByVal url As String)
        System.Diagnostics.Process.Start(url)
    End Sub
End Module
