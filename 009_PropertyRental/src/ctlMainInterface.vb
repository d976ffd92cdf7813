''' <summary>
''' Six tabs, each docking one editor control with an icon from tabImages.
''' </summary>
Public Class ctlMainInterface

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class
