Imports CalleVo

Partial Class ctlSplash
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkPageActive As System.Windows.Forms.CheckBox
    Friend WithEvents UcRoundedPanel1 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel2 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel3 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel4 As CalleVo.ucRoundedPanel
    Friend WithEvents cmdSelectImage As System.Windows.Forms.Button
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents dlgAddPic As System.Windows.Forms.OpenFileDialog
    Friend WithEvents imgSpellCheck As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBlank As System.Windows.Forms.Button
    Friend WithEvents UcRoundedPanel5 As CalleVo.ucRoundedPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtContactInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSlogan As System.Windows.Forms.TextBox
    Friend WithEvents UcRoundedPanel6 As CalleVo.ucRoundedPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UcRoundedPanel7 As CalleVo.ucRoundedPanel
    Friend WithEvents txtWebAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlSplash))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.cmdSelectImage = New System.Windows.Forms.Button()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.txtSlogan = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.chkPageActive = New System.Windows.Forms.CheckBox()
        Me.UcRoundedPanel1 = New CalleVo.ucRoundedPanel()
        Me.UcRoundedPanel2 = New CalleVo.ucRoundedPanel()
        Me.UcRoundedPanel3 = New CalleVo.ucRoundedPanel()
        Me.UcRoundedPanel4 = New CalleVo.ucRoundedPanel()
        Me.dlgAddPic = New System.Windows.Forms.OpenFileDialog()
        Me.imgSpellCheck = New System.Windows.Forms.PictureBox()
        Me.cmdBlank = New System.Windows.Forms.Button()
        Me.UcRoundedPanel5 = New CalleVo.ucRoundedPanel()
        Me.txtContactInfo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UcRoundedPanel6 = New CalleVo.ucRoundedPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.txtWebAddress = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UcRoundedPanel7 = New CalleVo.ucRoundedPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 22)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Company Name:"
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(144, 10)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(744, 26)
        Me.txtTitle.TabIndex = 6
        Me.txtTitle.Text = ""
        '
        'cmdSelectImage
        '
        Me.cmdSelectImage.Location = New System.Drawing.Point(88, 211)
        Me.cmdSelectImage.Name = "cmdSelectImage"
        Me.cmdSelectImage.Size = New System.Drawing.Size(128, 23)
        Me.cmdSelectImage.TabIndex = 5
        Me.cmdSelectImage.Text = "Select Image"
        '
        'picImage
        '
        Me.picImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picImage.Location = New System.Drawing.Point(8, 88)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(208, 120)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picImage.TabIndex = 4
        Me.picImage.TabStop = False
        '
        'txtSlogan
        '
        Me.txtSlogan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSlogan.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSlogan.Location = New System.Drawing.Point(240, 80)
        Me.txtSlogan.Multiline = True
        Me.txtSlogan.Name = "txtSlogan"
        Me.txtSlogan.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSlogan.Size = New System.Drawing.Size(648, 34)
        Me.txtSlogan.TabIndex = 6
        Me.txtSlogan.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(240, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(241, 22)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "A description of your company:"
        '
        'lblHelp
        '
        Me.lblHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHelp.Location = New System.Drawing.Point(10, 257)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(208, 200)
        Me.lblHelp.TabIndex = 8
        Me.lblHelp.Text = "This the splash screen. This is the first screen that will come up when the perso" & _
            "n goes to the your site. The Title is where you would put something like ""XYZ Pr" & _
            "operties."" The details is where you could put something like ""XYZ Properties is " & _
            "the largest provider of High end rental space in the Greater Centerville area."" The Image is where you would select a good image that would represent your site. This could be you" & _
            "r company logo or just a representative picture of one of your properties."
        '
        'chkPageActive
        '
        Me.chkPageActive.BackColor = System.Drawing.Color.White
        Me.chkPageActive.Location = New System.Drawing.Point(16, 11)
        Me.chkPageActive.Name = "chkPageActive"
        Me.chkPageActive.Size = New System.Drawing.Size(112, 24)
        Me.chkPageActive.TabIndex = 10
        Me.chkPageActive.Text = "Enable This Page"
        Me.chkPageActive.Visible = False
        '
        'UcRoundedPanel1
        '
        Me.UcRoundedPanel1.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel1.Location = New System.Drawing.Point(1, 55)
        Me.UcRoundedPanel1.Name = "UcRoundedPanel1"
        Me.UcRoundedPanel1.Size = New System.Drawing.Size(232, 192)
        Me.UcRoundedPanel1.TabIndex = 11
        '
        'UcRoundedPanel2
        '
        Me.UcRoundedPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel2.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel2.Location = New System.Drawing.Point(234, 130)
        Me.UcRoundedPanel2.Name = "UcRoundedPanel2"
        Me.UcRoundedPanel2.Size = New System.Drawing.Size(672, 182)
        Me.UcRoundedPanel2.TabIndex = 12
        '
        'UcRoundedPanel3
        '
        Me.UcRoundedPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel3.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel3.Location = New System.Drawing.Point(2, 4)
        Me.UcRoundedPanel3.Name = "UcRoundedPanel3"
        Me.UcRoundedPanel3.Size = New System.Drawing.Size(905, 47)
        Me.UcRoundedPanel3.TabIndex = 11
        '
        'UcRoundedPanel4
        '
        Me.UcRoundedPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel4.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel4.Location = New System.Drawing.Point(3, 249)
        Me.UcRoundedPanel4.Name = "UcRoundedPanel4"
        Me.UcRoundedPanel4.Size = New System.Drawing.Size(232, 226)
        Me.UcRoundedPanel4.TabIndex = 11
        '
        'imgSpellCheck
        '
        Me.imgSpellCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgSpellCheck.Image = CType(resources.GetObject("imgSpellCheck.Image"), System.Drawing.Image)
        Me.imgSpellCheck.Location = New System.Drawing.Point(832, 131)
        Me.imgSpellCheck.Name = "imgSpellCheck"
        Me.imgSpellCheck.Size = New System.Drawing.Size(51, 23)
        Me.imgSpellCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSpellCheck.TabIndex = 13
        Me.imgSpellCheck.TabStop = False
        '
        'cmdBlank
        '
        Me.cmdBlank.Location = New System.Drawing.Point(9, 211)
        Me.cmdBlank.Name = "cmdBlank"
        Me.cmdBlank.TabIndex = 19
        Me.cmdBlank.Text = "Set to None"
        '
        'UcRoundedPanel5
        '
        Me.UcRoundedPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel5.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel5.Location = New System.Drawing.Point(232, 310)
        Me.UcRoundedPanel5.Name = "UcRoundedPanel5"
        Me.UcRoundedPanel5.Size = New System.Drawing.Size(672, 108)
        Me.UcRoundedPanel5.TabIndex = 12
        '
        'txtContactInfo
        '
        Me.txtContactInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContactInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContactInfo.Location = New System.Drawing.Point(240, 336)
        Me.txtContactInfo.Multiline = True
        Me.txtContactInfo.Name = "txtContactInfo"
        Me.txtContactInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtContactInfo.Size = New System.Drawing.Size(648, 72)
        Me.txtContactInfo.TabIndex = 6
        Me.txtContactInfo.Text = ""
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(240, 313)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(360, 22)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Your Contact Information (for Bottom Toolbar):"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(217, 22)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Company Image (logo etc.):"
        '
        'UcRoundedPanel6
        '
        Me.UcRoundedPanel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel6.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel6.Location = New System.Drawing.Point(232, 55)
        Me.UcRoundedPanel6.Name = "UcRoundedPanel6"
        Me.UcRoundedPanel6.Size = New System.Drawing.Size(673, 74)
        Me.UcRoundedPanel6.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(240, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(226, 22)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Tagline or Corporate Slogan:"
        '
        'txtDetails
        '
        Me.txtDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetails.Location = New System.Drawing.Point(240, 152)
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails.Size = New System.Drawing.Size(648, 144)
        Me.txtDetails.TabIndex = 6
        Me.txtDetails.Text = ""
        '
        'txtWebAddress
        '
        Me.txtWebAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtWebAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebAddress.Location = New System.Drawing.Point(240, 441)
        Me.txtWebAddress.Name = "txtWebAddress"
        Me.txtWebAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWebAddress.Size = New System.Drawing.Size(384, 26)
        Me.txtWebAddress.TabIndex = 20
        Me.txtWebAddress.Text = ""
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(240, 418)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 22)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Primary Web Site"
        '
        'UcRoundedPanel7
        '
        Me.UcRoundedPanel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel7.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel7.Location = New System.Drawing.Point(232, 416)
        Me.UcRoundedPanel7.Name = "UcRoundedPanel7"
        Me.UcRoundedPanel7.Size = New System.Drawing.Size(672, 66)
        Me.UcRoundedPanel7.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(383, 420)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(238, 17)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "(only for those already possessing sites):"
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(632, 418)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 22)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "eMail"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(632, 441)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmail.Size = New System.Drawing.Size(248, 26)
        Me.txtEmail.TabIndex = 20
        Me.txtEmail.Text = ""
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(682, 420)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(127, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "(will not be revealed):"
        '
        'ctlSplash
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtWebAddress)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.UcRoundedPanel7)
        Me.Controls.Add(Me.txtContactInfo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.UcRoundedPanel5)
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSlogan)
        Me.Controls.Add(Me.imgSpellCheck)
        Me.Controls.Add(Me.UcRoundedPanel2)
        Me.Controls.Add(Me.UcRoundedPanel6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdBlank)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkPageActive)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.cmdSelectImage)
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.UcRoundedPanel1)
        Me.Controls.Add(Me.UcRoundedPanel3)
        Me.Controls.Add(Me.UcRoundedPanel4)
        Me.Name = "ctlSplash"
        Me.Size = New System.Drawing.Size(904, 480)
        Me.ResumeLayout(False)

    End Sub
End Class
