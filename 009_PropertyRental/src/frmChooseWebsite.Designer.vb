<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseWebsite
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UcRoundedPanel1 As CalleVo.ucRoundedPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtWebSiteName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmChooseWebsite))
        Me.UcRoundedPanel1 = New CalleVo.ucRoundedPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtWebSiteName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdSetName = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'UcRoundedPanel1
        '
        Me.UcRoundedPanel1.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcRoundedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UcRoundedPanel1.Name = "UcRoundedPanel1"
        Me.UcRoundedPanel1.Size = New System.Drawing.Size(504, 406)
        Me.UcRoundedPanel1.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 20)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Thank you for choosing TelneTia.com! "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHelp
        '
        Me.txtHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHelp.Location = New System.Drawing.Point(16, 40)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.Size = New System.Drawing.Size(464, 208)
        Me.txtHelp.TabIndex = 39
        Me.txtHelp.Text = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Blue
        Me.PictureBox1.Location = New System.Drawing.Point(96, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(312, 3)
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.TabStop = False
        '
        'txtWebSiteName
        '
        Me.txtWebSiteName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebSiteName.Location = New System.Drawing.Point(16, 288)
        Me.txtWebSiteName.MaxLength = 250
        Me.txtWebSiteName.Name = "txtWebSiteName"
        Me.txtWebSiteName.Size = New System.Drawing.Size(464, 22)
        Me.txtWebSiteName.TabIndex = 41
        Me.txtWebSiteName.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(16, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 21)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Enter the name Here:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSetName
        '
        Me.cmdSetName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSetName.Image = CType(resources.GetObject("cmdSetName.Image"), System.Drawing.Image)
        Me.cmdSetName.Location = New System.Drawing.Point(184, 336)
        Me.cmdSetName.Name = "cmdSetName"
        Me.cmdSetName.Size = New System.Drawing.Size(151, 32)
        Me.cmdSetName.TabIndex = 43
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(16, 368)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(48, 23)
        Me.cmdEnd.TabIndex = 44
        Me.cmdEnd.Text = "Exit"
        '
        'frmChooseWebsite
        '
        Me.AcceptButton = Me.cmdSetName
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 406)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.cmdSetName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtWebSiteName)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UcRoundedPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmChooseWebsite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choose Website Name"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSetName As System.Windows.Forms.Button
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
End Class
