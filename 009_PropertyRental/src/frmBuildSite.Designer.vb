Partial Class frmBuildSite
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents UcRoundedPanel6 As CalleVo.ucRoundedPanel
    Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents tmrStart As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents progressUpload As System.Windows.Forms.ProgressBar
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.UcRoundedPanel6 = New CalleVo.ucRoundedPanel
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.cmdDone = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.tmrStart = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.progressUpload = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'UcRoundedPanel6
        '
        Me.UcRoundedPanel6.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcRoundedPanel6.Location = New System.Drawing.Point(0, 0)
        Me.UcRoundedPanel6.Name = "UcRoundedPanel6"
        Me.UcRoundedPanel6.Size = New System.Drawing.Size(648, 326)
        Me.UcRoundedPanel6.TabIndex = 31
        '
        'txtDetails
        '
        Me.txtDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDetails.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetails.Location = New System.Drawing.Point(8, 32)
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(623, 256)
        Me.txtDetails.TabIndex = 32
        Me.txtDetails.Text = ""
        '
        'cmdDone
        '
        Me.cmdDone.Location = New System.Drawing.Point(552, 288)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.TabIndex = 33
        Me.cmdDone.Text = "Done"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(16, 264)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 33
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Visible = False
        '
        'tmrStart
        '
        Me.tmrStart.Interval = 2000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(173, 25)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Building Web Site"
        '
        'progressUpload
        '
        Me.progressUpload.Location = New System.Drawing.Point(16, 288)
        Me.progressUpload.Maximum = 1000
        Me.progressUpload.Name = "progressUpload"
        Me.progressUpload.Size = New System.Drawing.Size(528, 23)
        Me.progressUpload.TabIndex = 35
        '
        'frmBuildSite
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(648, 326)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.progressUpload)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.UcRoundedPanel6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmBuildSite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Build Site"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
