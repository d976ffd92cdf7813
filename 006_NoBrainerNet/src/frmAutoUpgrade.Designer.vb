<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoUpgrade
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

#Region " Windows Form Designer generated code "

    Friend WithEvents UcRoundedPanel6 As CalleVo.ucRoundedPanel

    Friend WithEvents lblText As System.Windows.Forms.Label

    Friend WithEvents tmrStartDownload As System.Windows.Forms.Timer
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.UcRoundedPanel6 = New CalleVo.ucRoundedPanel
        Me.lblText = New System.Windows.Forms.Label
        Me.tmrStartDownload = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'UcRoundedPanel6
        '
        Me.UcRoundedPanel6.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcRoundedPanel6.Location = New System.Drawing.Point(0, 0)
        Me.UcRoundedPanel6.Name = "UcRoundedPanel6"
        Me.UcRoundedPanel6.Size = New System.Drawing.Size(432, 160)
        Me.UcRoundedPanel6.TabIndex = 31
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.BackColor = System.Drawing.Color.White
        Me.lblText.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(32, 40)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(354, 22)
        Me.lblText.TabIndex = 32
        Me.lblText.Text = "Downloading a new version of NoBrainerNet"
        '
        'tmrStartDownload
        '
        Me.tmrStartDownload.Interval = 1000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(112, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 22)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "This may take a moment..."
        '
        'frmAutoUpgrade
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(432, 160)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.UcRoundedPanel6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAutoUpgrade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Downloading Upgrade..."
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
