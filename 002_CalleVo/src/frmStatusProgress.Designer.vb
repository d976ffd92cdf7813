Partial Class frmStatusProgress
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lstDetails As System.Windows.Forms.ListBox

    Private Sub InitializeComponent()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lstDetails = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 8)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(276, 20)
        Me.lblStatus.TabIndex = 0
        '
        'lstDetails
        '
        Me.lstDetails.Location = New System.Drawing.Point(8, 32)
        Me.lstDetails.Name = "lstDetails"
        Me.lstDetails.Size = New System.Drawing.Size(276, 108)
        Me.lstDetails.TabIndex = 1
        '
        'frmStatusProgress
        '
        Me.ClientSize = New System.Drawing.Size(292, 148)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lstDetails)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmStatusProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Status"
        Me.ResumeLayout(False)

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
