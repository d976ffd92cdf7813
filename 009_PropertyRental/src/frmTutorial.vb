''' <summary>
''' This form has no controls or code of its own.
''' </summary>
Public Class frmTutorial

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
