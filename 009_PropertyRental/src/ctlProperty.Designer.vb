<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProperty
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtContactInformation As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents picMap As System.Windows.Forms.PictureBox
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkIncluded As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkListNotIncluded As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdSetMap As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lvImages As System.Windows.Forms.ListView
    Friend WithEvents dlgAddPic As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdAlterIncludes As System.Windows.Forms.Button
    Friend WithEvents UcRoundedPanel1 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel2 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel3 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel4 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel5 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel6 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel7 As CalleVo.ucRoundedPanel
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPointsOfInterest As System.Windows.Forms.TextBox
    Friend WithEvents imgSpellCheck As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBlank As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlProperty))
		Me.Label6 = New System.Windows.Forms.Label
		Me.txtContactInformation = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.picMap = New System.Windows.Forms.PictureBox
		Me.txtDetails = New System.Windows.Forms.TextBox
		Me.txtTitle = New System.Windows.Forms.TextBox
		Me.chkIncluded = New System.Windows.Forms.CheckedListBox
		Me.chkListNotIncluded = New System.Windows.Forms.CheckedListBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.cmdDelete = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.txtPointsOfInterest = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.picImage = New System.Windows.Forms.PictureBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.cmdSetMap = New System.Windows.Forms.Button
		Me.Label9 = New System.Windows.Forms.Label
		Me.lvImages = New System.Windows.Forms.ListView
		Me.dlgAddPic = New System.Windows.Forms.OpenFileDialog
		Me.cmdAlterIncludes = New System.Windows.Forms.Button
		Me.UcRoundedPanel1 = New CalleVo.ucRoundedPanel
		Me.UcRoundedPanel2 = New CalleVo.ucRoundedPanel
		Me.UcRoundedPanel3 = New CalleVo.ucRoundedPanel
		Me.UcRoundedPanel4 = New CalleVo.ucRoundedPanel
		Me.UcRoundedPanel5 = New CalleVo.ucRoundedPanel
		Me.UcRoundedPanel6 = New CalleVo.ucRoundedPanel
		Me.UcRoundedPanel7 = New CalleVo.ucRoundedPanel
		Me.txtAddress = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.imgSpellCheck = New System.Windows.Forms.PictureBox
		Me.cmdBlank = New System.Windows.Forms.Button
		Me.Label10 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.Color.White
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label6.Location = New System.Drawing.Point(16, 12)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(72, 22)
		Me.Label6.TabIndex = 44
		Me.Label6.Text = "Building:"
		'
		'txtContactInformation
		'
		Me.txtContactInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtContactInformation.Location = New System.Drawing.Point(16, 464)
		Me.txtContactInformation.Multiline = True
		Me.txtContactInformation.Name = "txtContactInformation"
		Me.txtContactInformation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtContactInformation.Size = New System.Drawing.Size(288, 72)
		Me.txtContactInformation.TabIndex = 7
		Me.txtContactInformation.Text = ""
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.Color.White
		Me.Label4.Location = New System.Drawing.Point(16, 450)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(185, 16)
		Me.Label4.TabIndex = 42
		Me.Label4.Text = "Contact Information for this building:"
		'
		'cmdAdd
		'
		Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdAdd.Location = New System.Drawing.Point(560, 519)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.Size = New System.Drawing.Size(56, 23)
		Me.cmdAdd.TabIndex = 8
		Me.cmdAdd.Text = "Add Pic"
		'
		'picMap
		'
		Me.picMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.picMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picMap.Location = New System.Drawing.Point(328, 224)
		Me.picMap.Name = "picMap"
		Me.picMap.Size = New System.Drawing.Size(288, 112)
		Me.picMap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picMap.TabIndex = 36
		Me.picMap.TabStop = False
		'
		'txtDetails
		'
		Me.txtDetails.Location = New System.Drawing.Point(16, 96)
		Me.txtDetails.Multiline = True
		Me.txtDetails.Name = "txtDetails"
		Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtDetails.Size = New System.Drawing.Size(288, 88)
		Me.txtDetails.TabIndex = 3
		Me.txtDetails.Text = ""
		'
		'txtTitle
		'
		Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtTitle.Location = New System.Drawing.Point(96, 12)
		Me.txtTitle.Name = "txtTitle"
		Me.txtTitle.Size = New System.Drawing.Size(515, 20)
		Me.txtTitle.TabIndex = 1
		Me.txtTitle.Text = ""
		'
		'chkIncluded
		'
		Me.chkIncluded.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkIncluded.CheckOnClick = True
		Me.chkIncluded.Location = New System.Drawing.Point(16, 216)
		Me.chkIncluded.Name = "chkIncluded"
		Me.chkIncluded.Size = New System.Drawing.Size(128, 199)
		Me.chkIncluded.TabIndex = 5
		'
		'chkListNotIncluded
		'
		Me.chkListNotIncluded.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkListNotIncluded.CheckOnClick = True
		Me.chkListNotIncluded.Location = New System.Drawing.Point(159, 216)
		Me.chkListNotIncluded.Name = "chkListNotIncluded"
		Me.chkListNotIncluded.Size = New System.Drawing.Size(145, 169)
		Me.chkListNotIncluded.TabIndex = 6
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.Location = New System.Drawing.Point(16, 203)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(50, 16)
		Me.Label2.TabIndex = 30
		Me.Label2.Text = "Included:"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Location = New System.Drawing.Point(160, 203)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(71, 16)
		Me.Label3.TabIndex = 29
		Me.Label3.Text = "Not Included:"
		'
		'cmdDelete
		'
		Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdDelete.Location = New System.Drawing.Point(488, 519)
		Me.cmdDelete.Name = "cmdDelete"
		Me.cmdDelete.Size = New System.Drawing.Size(64, 23)
		Me.cmdDelete.TabIndex = 37
		Me.cmdDelete.TabStop = False
		Me.cmdDelete.Text = "Delete Pic"
		'
		'Label5
		'
		Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.Color.White
		Me.Label5.Location = New System.Drawing.Point(328, 378)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(121, 16)
		Me.Label5.TabIndex = 41
		Me.Label5.Text = "Images of this Building:"
		'
		'txtPointsOfInterest
		'
		Me.txtPointsOfInterest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPointsOfInterest.Location = New System.Drawing.Point(328, 96)
		Me.txtPointsOfInterest.Multiline = True
		Me.txtPointsOfInterest.Name = "txtPointsOfInterest"
		Me.txtPointsOfInterest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtPointsOfInterest.Size = New System.Drawing.Size(280, 88)
		Me.txtPointsOfInterest.TabIndex = 4
		Me.txtPointsOfInterest.Text = ""
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.Color.White
		Me.Label7.Location = New System.Drawing.Point(328, 80)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(398, 16)
		Me.Label7.TabIndex = 31
		Me.Label7.Text = "Nearby Points Of Interest: (Click Enter after each feature to create new bullets)"
		'
		'picImage
		'
		Me.picImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.picImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picImage.Location = New System.Drawing.Point(328, 394)
		Me.picImage.Name = "picImage"
		Me.picImage.Size = New System.Drawing.Size(128, 110)
		Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picImage.TabIndex = 35
		Me.picImage.TabStop = False
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.Color.White
		Me.Label8.Location = New System.Drawing.Point(328, 208)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(181, 16)
		Me.Label8.TabIndex = 32
		Me.Label8.Text = "Map of where this building is found:"
		'
		'cmdSetMap
		'
		Me.cmdSetMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSetMap.Location = New System.Drawing.Point(416, 341)
		Me.cmdSetMap.Name = "cmdSetMap"
		Me.cmdSetMap.Size = New System.Drawing.Size(200, 23)
		Me.cmdSetMap.TabIndex = 10
		Me.cmdSetMap.Text = "SetMap"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.White
		Me.Label9.Location = New System.Drawing.Point(16, 80)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(297, 16)
		Me.Label9.TabIndex = 31
		Me.Label9.Text = "Building Details (an interesting description of the Building):"
		'
		'lvImages
		'
		Me.lvImages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvImages.Location = New System.Drawing.Point(464, 384)
		Me.lvImages.Name = "lvImages"
		Me.lvImages.Size = New System.Drawing.Size(152, 128)
		Me.lvImages.TabIndex = 45
		Me.lvImages.View = System.Windows.Forms.View.List
		'
		'dlgAddPic
		'
		'
		'cmdAlterIncludes
		'
		Me.cmdAlterIncludes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdAlterIncludes.Location = New System.Drawing.Point(160, 408)
		Me.cmdAlterIncludes.Name = "cmdAlterIncludes"
		Me.cmdAlterIncludes.Size = New System.Drawing.Size(144, 23)
		Me.cmdAlterIncludes.TabIndex = 9
		Me.cmdAlterIncludes.Text = "Add More Includes"
		'
		'UcRoundedPanel1
		'
		Me.UcRoundedPanel1.BackColor = System.Drawing.Color.White
		Me.UcRoundedPanel1.Location = New System.Drawing.Point(8, 79)
		Me.UcRoundedPanel1.Name = "UcRoundedPanel1"
		Me.UcRoundedPanel1.Size = New System.Drawing.Size(312, 121)
		Me.UcRoundedPanel1.TabIndex = 47
		'
		'UcRoundedPanel2
		'
		Me.UcRoundedPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.UcRoundedPanel2.BackColor = System.Drawing.Color.White
		Me.UcRoundedPanel2.Location = New System.Drawing.Point(8, 200)
		Me.UcRoundedPanel2.Name = "UcRoundedPanel2"
		Me.UcRoundedPanel2.Size = New System.Drawing.Size(312, 248)
		Me.UcRoundedPanel2.TabIndex = 47
		'
		'UcRoundedPanel3
		'
		Me.UcRoundedPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.UcRoundedPanel3.BackColor = System.Drawing.Color.White
		Me.UcRoundedPanel3.Location = New System.Drawing.Point(8, 448)
		Me.UcRoundedPanel3.Name = "UcRoundedPanel3"
		Me.UcRoundedPanel3.Size = New System.Drawing.Size(312, 104)
		Me.UcRoundedPanel3.TabIndex = 47
		'
		'UcRoundedPanel4
		'
		Me.UcRoundedPanel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UcRoundedPanel4.BackColor = System.Drawing.Color.White
		Me.UcRoundedPanel4.Location = New System.Drawing.Point(320, 200)
		Me.UcRoundedPanel4.Name = "UcRoundedPanel4"
		Me.UcRoundedPanel4.Size = New System.Drawing.Size(312, 176)
		Me.UcRoundedPanel4.TabIndex = 47
		'
		'UcRoundedPanel5
		'
		Me.UcRoundedPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UcRoundedPanel5.BackColor = System.Drawing.Color.White
		Me.UcRoundedPanel5.Location = New System.Drawing.Point(320, 376)
		Me.UcRoundedPanel5.Name = "UcRoundedPanel5"
		Me.UcRoundedPanel5.Size = New System.Drawing.Size(312, 176)
		Me.UcRoundedPanel5.TabIndex = 47
		'
		'UcRoundedPanel6
		'
		Me.UcRoundedPanel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UcRoundedPanel6.BackColor = System.Drawing.Color.White
		Me.UcRoundedPanel6.Location = New System.Drawing.Point(318, 78)
		Me.UcRoundedPanel6.Name = "UcRoundedPanel6"
		Me.UcRoundedPanel6.Size = New System.Drawing.Size(312, 122)
		Me.UcRoundedPanel6.TabIndex = 47
		'
		'UcRoundedPanel7
		'
		Me.UcRoundedPanel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UcRoundedPanel7.BackColor = System.Drawing.Color.White
		Me.UcRoundedPanel7.Location = New System.Drawing.Point(8, 3)
		Me.UcRoundedPanel7.Name = "UcRoundedPanel7"
		Me.UcRoundedPanel7.Size = New System.Drawing.Size(621, 77)
		Me.UcRoundedPanel7.TabIndex = 47
		'
		'txtAddress
		'
		Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtAddress.Location = New System.Drawing.Point(96, 40)
		Me.txtAddress.Name = "txtAddress"
		Me.txtAddress.Size = New System.Drawing.Size(456, 20)
		Me.txtAddress.TabIndex = 2
		Me.txtAddress.Text = ""
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Location = New System.Drawing.Point(40, 42)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(49, 16)
		Me.Label1.TabIndex = 31
		Me.Label1.Text = "Address:"
		'
		'imgSpellCheck
		'
		Me.imgSpellCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.imgSpellCheck.Image = CType(resources.GetObject("imgSpellCheck.Image"), System.Drawing.Image)
		Me.imgSpellCheck.Location = New System.Drawing.Point(558, 40)
		Me.imgSpellCheck.Name = "imgSpellCheck"
		Me.imgSpellCheck.Size = New System.Drawing.Size(51, 23)
		Me.imgSpellCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.imgSpellCheck.TabIndex = 48
		Me.imgSpellCheck.TabStop = False
		Me.imgSpellCheck.Visible = False
		'
		'cmdBlank
		'
		Me.cmdBlank.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdBlank.Location = New System.Drawing.Point(328, 341)
		Me.cmdBlank.Name = "cmdBlank"
		Me.cmdBlank.Size = New System.Drawing.Size(80, 23)
		Me.cmdBlank.TabIndex = 49
		Me.cmdBlank.Text = "Remove Map"
		'
		'Label10
		'
		Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Location = New System.Drawing.Point(328, 512)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(168, 32)
		Me.Label10.TabIndex = 50
		Me.Label10.Text = "1st image is your default image for TelneTia listings"
		'
		'ctlProperty
		'
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
		Me.Controls.Add(Me.cmdDelete)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.cmdBlank)
		Me.Controls.Add(Me.imgSpellCheck)
		Me.Controls.Add(Me.txtAddress)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.cmdAlterIncludes)
		Me.Controls.Add(Me.lvImages)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.txtContactInformation)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.cmdAdd)
		Me.Controls.Add(Me.picMap)
		Me.Controls.Add(Me.txtDetails)
		Me.Controls.Add(Me.txtTitle)
		Me.Controls.Add(Me.chkIncluded)
		Me.Controls.Add(Me.chkListNotIncluded)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.txtPointsOfInterest)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.picImage)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.cmdSetMap)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.UcRoundedPanel5)
		Me.Controls.Add(Me.UcRoundedPanel4)
		Me.Controls.Add(Me.UcRoundedPanel3)
		Me.Controls.Add(Me.UcRoundedPanel2)
		Me.Controls.Add(Me.UcRoundedPanel6)
		Me.Controls.Add(Me.UcRoundedPanel1)
		Me.Controls.Add(Me.UcRoundedPanel7)
		Me.Name = "ctlProperty"
		Me.Size = New System.Drawing.Size(624, 552)
		Me.ResumeLayout(False)

	End Sub

End Class
