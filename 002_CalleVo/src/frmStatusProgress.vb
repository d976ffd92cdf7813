''' <summary>
''' A small modeless window that shows what a long task is doing: a status line and a list of details.
''' </summary>
Public Class frmStatusProgress
    Public Sub SetStatusText(ByVal text As String)
        lblStatus.Text = text
    End Sub

    Public Sub AppendDetails(ByVal text As String)
        lstDetails.Items.Add(text)
        lstDetails.TopIndex = lstDetails.Items.Count - 1
    End Sub
End Class
