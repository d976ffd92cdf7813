Imports PropertyRental

Module startupmain
    Public m_app_path As String = ""
    Sub Main()
        ' The trailing backslash lets callers append file names directly, as frmCheckVersion does
        ' with version.xml.
        m_app_path = Application.StartupPath & "\"
        Common.InitVariables()
        Dim frm As New NoBrainerNet.frmCheckVersion
        ' Runs the modal version check first, and the main form opens only after that dialog
        ' closes.
        frm.ShowDialog()
        Dim m As New NoBrainerNet.MainForm
        m.ShowDialog()
    End Sub
End Module
