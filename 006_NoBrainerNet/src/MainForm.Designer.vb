Partial Class MainForm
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents CtlMainInterface1 As PropertyRental.ctlMainInterface
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents navSave As System.Windows.Forms.PictureBox
    Friend WithEvents navPreviewSite As System.Windows.Forms.PictureBox
    Friend WithEvents navBuildSite As System.Windows.Forms.PictureBox
    Friend WithEvents navTutorial As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents navTelneTia As System.Windows.Forms.PictureBox
    Friend WithEvents txtSendPeople As System.Windows.Forms.TextBox
    Friend WithEvents lblSeats As System.Windows.Forms.Label
    Friend WithEvents picBuyIt As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.CtlMainInterface1 = New PropertyRental.ctlMainInterface
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.picBuyIt = New System.Windows.Forms.PictureBox
        Me.lblSeats = New System.Windows.Forms.Label
        Me.navTelneTia = New System.Windows.Forms.PictureBox
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.navTutorial = New System.Windows.Forms.PictureBox
        Me.navBuildSite = New System.Windows.Forms.PictureBox
        Me.navPreviewSite = New System.Windows.Forms.PictureBox
        Me.navSave = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtSendPeople = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtlMainInterface1
        '
        Me.CtlMainInterface1.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
        Me.CtlMainInterface1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlMainInterface1.Location = New System.Drawing.Point(0, 76)
        Me.CtlMainInterface1.Name = "CtlMainInterface1"
        Me.CtlMainInterface1.Size = New System.Drawing.Size(896, 501)
        Me.CtlMainInterface1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
        Me.Panel1.Controls.Add(Me.picBuyIt)
        Me.Panel1.Controls.Add(Me.lblSeats)
        Me.Panel1.Controls.Add(Me.navTelneTia)
        Me.Panel1.Controls.Add(Me.txtURL)
        Me.Panel1.Controls.Add(Me.navTutorial)
        Me.Panel1.Controls.Add(Me.navBuildSite)
        Me.Panel1.Controls.Add(Me.navPreviewSite)
        Me.Panel1.Controls.Add(Me.navSave)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.txtSendPeople)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(896, 76)
        Me.Panel1.TabIndex = 2
        '
        'picBuyIt
        '
        Me.picBuyIt.Image = CType(resources.GetObject("picBuyIt.Image"), System.Drawing.Image)
        Me.picBuyIt.Location = New System.Drawing.Point(384, 16)
        Me.picBuyIt.Name = "picBuyIt"
        Me.picBuyIt.Size = New System.Drawing.Size(50, 31)
        Me.picBuyIt.TabIndex = 5
        Me.picBuyIt.TabStop = False
        Me.picBuyIt.Visible = False
        '
        'lblSeats
        '
        Me.lblSeats.AutoSize = True
        Me.lblSeats.ForeColor = System.Drawing.Color.FromArgb(CType(200, Byte), CType(200, Byte), CType(255, Byte))
        Me.lblSeats.Location = New System.Drawing.Point(187, 60)
        Me.lblSeats.Name = "lblSeats"
        Me.lblSeats.Size = New System.Drawing.Size(10, 16)
        Me.lblSeats.TabIndex = 4
        Me.lblSeats.Text = "x"
        '
        'navTelneTia
        '
        Me.navTelneTia.Dock = System.Windows.Forms.DockStyle.Right
        Me.navTelneTia.Image = CType(resources.GetObject("navTelneTia.Image"), System.Drawing.Image)
        Me.navTelneTia.Location = New System.Drawing.Point(777, 0)
        Me.navTelneTia.Name = "navTelneTia"
        Me.navTelneTia.Size = New System.Drawing.Size(64, 76)
        Me.navTelneTia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.navTelneTia.TabIndex = 3
        Me.navTelneTia.TabStop = False
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtURL.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
        Me.txtURL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtURL.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.Location = New System.Drawing.Point(384, 48)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(456, 18)
        Me.txtURL.TabIndex = 2
        Me.txtURL.Text = "http://www.rentalsites.example/"
        Me.txtURL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'navTutorial
        '
        Me.navTutorial.Dock = System.Windows.Forms.DockStyle.Right
        Me.navTutorial.Image = CType(resources.GetObject("navTutorial.Image"), System.Drawing.Image)
        Me.navTutorial.Location = New System.Drawing.Point(841, 0)
        Me.navTutorial.Name = "navTutorial"
        Me.navTutorial.Size = New System.Drawing.Size(55, 76)
        Me.navTutorial.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.navTutorial.TabIndex = 0
        Me.navTutorial.TabStop = False
        '
        'navBuildSite
        '
        Me.navBuildSite.Dock = System.Windows.Forms.DockStyle.Left
        Me.navBuildSite.Image = CType(resources.GetObject("navBuildSite.Image"), System.Drawing.Image)
        Me.navBuildSite.Location = New System.Drawing.Point(326, 0)
        Me.navBuildSite.Name = "navBuildSite"
        Me.navBuildSite.Size = New System.Drawing.Size(55, 76)
        Me.navBuildSite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.navBuildSite.TabIndex = 0
        Me.navBuildSite.TabStop = False
        '
        'navPreviewSite
        '
        Me.navPreviewSite.Dock = System.Windows.Forms.DockStyle.Left
        Me.navPreviewSite.Image = CType(resources.GetObject("navPreviewSite.Image"), System.Drawing.Image)
        Me.navPreviewSite.Location = New System.Drawing.Point(264, 0)
        Me.navPreviewSite.Name = "navPreviewSite"
        Me.navPreviewSite.Size = New System.Drawing.Size(62, 76)
        Me.navPreviewSite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.navPreviewSite.TabIndex = 0
        Me.navPreviewSite.TabStop = False
        '
        'navSave
        '
        Me.navSave.Dock = System.Windows.Forms.DockStyle.Left
        Me.navSave.Image = CType(resources.GetObject("navSave.Image"), System.Drawing.Image)
        Me.navSave.Location = New System.Drawing.Point(197, 0)
        Me.navSave.Name = "navSave"
        Me.navSave.Size = New System.Drawing.Size(67, 76)
        Me.navSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.navSave.TabIndex = 0
        Me.navSave.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(197, 76)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'txtSendPeople
        '
        Me.txtSendPeople.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSendPeople.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
        Me.txtSendPeople.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSendPeople.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSendPeople.Location = New System.Drawing.Point(384, 16)
        Me.txtSendPeople.Multiline = True
        Me.txtSendPeople.Name = "txtSendPeople"
        Me.txtSendPeople.Size = New System.Drawing.Size(456, 22)
        Me.txtSendPeople.TabIndex = 2
        Me.txtSendPeople.Text = "This is where you send people to see your site:"
        Me.txtSendPeople.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 577)
        Me.Controls.Add(Me.CtlMainInterface1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NoBrainerNet"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
