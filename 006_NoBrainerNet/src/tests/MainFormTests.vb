Imports NUnit.Framework

<TestFixture()> Public Class MainFormTests

    ''' <summary>
    ''' The main window as startupmain opens it: its Load shows the splash, answered with Open by a
    ''' timer; an edit is made, and closing the window saves it.
    ''' </summary>
    <Test()> Public Sub ClosingWithUnsavedChangesSavesThem()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "data"))
        PropertyRental.Common.g_this_plugin_app_path = folder & "\"
        PropertyRental.Common.g_common.title = "Miller"
        PropertyRental.Common.SaveData()
        Dim open As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler open.Tick, Sub()
                                  For Each frm As System.Windows.Forms.Form In Application.OpenForms
                                      If TypeOf frm Is PropertyRental.frmSplash Then CType(frm.Controls.Find("cmdStart", True)(0), System.Windows.Forms.Button).PerformClick() : Exit For
                                  Next
                              End Sub
        open.Start()
        Dim main As New MainForm
        main.Show()
        open.Dispose()
        PropertyRental.Common.g_news.details = "Pool opens in May"
        main.Close()
        StringAssert.Contains("Pool opens in May", IO.File.ReadAllText(folder & "/data/NEWS.data"))
    End Sub
End Class
