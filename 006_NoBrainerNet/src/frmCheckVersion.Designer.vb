<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckVersion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblText As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents tmrCheckVersion As System.Windows.Forms.Timer
    Friend WithEvents UcRoundedPanel6 As CalleVo.ucRoundedPanel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblText = New System.Windows.Forms.Label
        Me.UcRoundedPanel6 = New CalleVo.ucRoundedPanel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.tmrCheckVersion = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.BackColor = System.Drawing.Color.White
        Me.lblText.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(62, 31)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(356, 22)
        Me.lblText.TabIndex = 34
        Me.lblText.Text = "Checking For a new version of NoBrainerNet"
        '
        'UcRoundedPanel6
        '
        Me.UcRoundedPanel6.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcRoundedPanel6.Location = New System.Drawing.Point(0, 0)
        Me.UcRoundedPanel6.Name = "UcRoundedPanel6"
        Me.UcRoundedPanel6.Size = New System.Drawing.Size(480, 134)
        Me.UcRoundedPanel6.TabIndex = 33
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCancel.Location = New System.Drawing.Point(136, 79)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(208, 23)
        Me.cmdCancel.TabIndex = 35
        Me.cmdCancel.Text = "Cancel and Exit NoBrainerNet"
        '
        'tmrCheckVersion
        '
        Me.tmrCheckVersion.Interval = 1000
        '
        'frmCheckVersion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 134)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.UcRoundedPanel6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCheckVersion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Loading NoBrainerNet..."
        Me.ResumeLayout(False)

    End Sub
End Class
