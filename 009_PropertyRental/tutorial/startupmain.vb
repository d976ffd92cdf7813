''' <summary>
''' tutorial.exe, which NoBrainerNet and the splash start with Shell: shows the tutorial window.
''' </summary>
Module startupmain
    Sub Main()
        System.Windows.Forms.Application.Run(New PropertyRental.frmTutorial)
    End Sub
End Module
