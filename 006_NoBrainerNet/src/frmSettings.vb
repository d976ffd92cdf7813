''' <summary>
''' The settings window; it has no controls or code of its own yet.
''' </summary>
Public Class frmSettings

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
