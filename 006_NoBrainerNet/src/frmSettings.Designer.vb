Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "frmSettings"
        Me.Text = "Settings"
    End Sub

End Class
