<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlUnit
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
    Friend WithEvents chkIncluded As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkListNotIncluded As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents txtContactInformation As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAvailabilty As System.Windows.Forms.TextBox
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents cmdAlterIncludes As System.Windows.Forms.Button
    Friend WithEvents dlgAddPic As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lvImages As System.Windows.Forms.ListView
    Friend WithEvents chkAvailable As System.Windows.Forms.CheckBox
    Friend WithEvents UcRoundedPanel1 As CalleVo.ucRoundedPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents UcRoundedPanel2 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel3 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel4 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel5 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel6 As CalleVo.ucRoundedPanel
    Friend WithEvents imgSpellCheck As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlUnit))
        Me.chkIncluded = New System.Windows.Forms.CheckedListBox
        Me.chkListNotIncluded = New System.Windows.Forms.CheckedListBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtContactInformation = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.picImage = New System.Windows.Forms.PictureBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtAvailabilty = New System.Windows.Forms.TextBox
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkAvailable = New System.Windows.Forms.CheckBox
        Me.cmdAlterIncludes = New System.Windows.Forms.Button
        Me.dlgAddPic = New System.Windows.Forms.OpenFileDialog
        Me.lvImages = New System.Windows.Forms.ListView
        Me.UcRoundedPanel1 = New CalleVo.ucRoundedPanel
        Me.Label8 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.UcRoundedPanel2 = New CalleVo.ucRoundedPanel
        Me.UcRoundedPanel3 = New CalleVo.ucRoundedPanel
        Me.UcRoundedPanel4 = New CalleVo.ucRoundedPanel
        Me.UcRoundedPanel5 = New CalleVo.ucRoundedPanel
        Me.UcRoundedPanel6 = New CalleVo.ucRoundedPanel
        Me.imgSpellCheck = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'chkIncluded
        '
        Me.chkIncluded.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncluded.CheckOnClick = True
        Me.chkIncluded.Location = New System.Drawing.Point(18, 200)
        Me.chkIncluded.Name = "chkIncluded"
        Me.chkIncluded.Size = New System.Drawing.Size(128, 259)
        Me.chkIncluded.TabIndex = 0
        '
        'chkListNotIncluded
        '
        Me.chkListNotIncluded.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkListNotIncluded.CheckOnClick = True
        Me.chkListNotIncluded.Location = New System.Drawing.Point(160, 200)
        Me.chkListNotIncluded.Name = "chkListNotIncluded"
        Me.chkListNotIncluded.Size = New System.Drawing.Size(136, 229)
        Me.chkListNotIncluded.TabIndex = 0
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtTitle.Location = New System.Drawing.Point(112, 14)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(432, 20)
        Me.txtTitle.TabIndex = 1
        Me.txtTitle.Text = ""
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(15, 80)
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails.Size = New System.Drawing.Size(288, 88)
        Me.txtDetails.TabIndex = 2
        Me.txtDetails.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(21, 186)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Included with this unit:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(160, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Not Included with this unit:"
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.Location = New System.Drawing.Point(520, 592)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(88, 23)
        Me.cmdAdd.TabIndex = 5
        Me.cmdAdd.Text = "Add Picture"
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(424, 592)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(88, 23)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.TabStop = False
        Me.cmdDelete.Text = "Delete Picure"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(16, 482)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(237, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Contact Information (if for this apartment only):"
        '
        'txtContactInformation
        '
        Me.txtContactInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtContactInformation.Location = New System.Drawing.Point(16, 496)
        Me.txtContactInformation.Multiline = True
        Me.txtContactInformation.Name = "txtContactInformation"
        Me.txtContactInformation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtContactInformation.Size = New System.Drawing.Size(288, 120)
        Me.txtContactInformation.TabIndex = 8
        Me.txtContactInformation.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(330, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Selected Image:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(16, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 22)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Apartment:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(324, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Availability:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picImage
        '
        Me.picImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.picImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picImage.Location = New System.Drawing.Point(328, 144)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(280, 312)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picImage.TabIndex = 4
        Me.picImage.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(16, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(152, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "This Apartment's Description:"
        '
        'txtAvailabilty
        '
        Me.txtAvailabilty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtAvailabilty.BackColor = System.Drawing.Color.White
        Me.txtAvailabilty.Location = New System.Drawing.Point(392, 55)
        Me.txtAvailabilty.Name = "txtAvailabilty"
        Me.txtAvailabilty.Size = New System.Drawing.Size(216, 20)
        Me.txtAvailabilty.TabIndex = 3
        Me.txtAvailabilty.Text = ""
        '
        'txtPrice
        '
        Me.txtPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtPrice.BackColor = System.Drawing.Color.White
        Me.txtPrice.Location = New System.Drawing.Point(392, 74)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(216, 20)
        Me.txtPrice.TabIndex = 4
        Me.txtPrice.Text = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(328, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Price:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAvailable
        '
        Me.chkAvailable.BackColor = System.Drawing.Color.White
        Me.chkAvailable.Checked = True
        Me.chkAvailable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAvailable.Location = New System.Drawing.Point(336, 96)
        Me.chkAvailable.Name = "chkAvailable"
        Me.chkAvailable.Size = New System.Drawing.Size(280, 16)
        Me.chkAvailable.TabIndex = 5
        Me.chkAvailable.Text = "Available (unchecking this will hide for a later use.)"
        '
        'cmdAlterIncludes
        '
        Me.cmdAlterIncludes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAlterIncludes.Location = New System.Drawing.Point(160, 440)
        Me.cmdAlterIncludes.Name = "cmdAlterIncludes"
        Me.cmdAlterIncludes.Size = New System.Drawing.Size(136, 23)
        Me.cmdAlterIncludes.TabIndex = 27
        Me.cmdAlterIncludes.Text = "Add More Includes"
        '
        'lvImages
        '
        Me.lvImages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvImages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvImages.Location = New System.Drawing.Point(328, 480)
        Me.lvImages.Name = "lvImages"
        Me.lvImages.Size = New System.Drawing.Size(280, 104)
        Me.lvImages.TabIndex = 28
        Me.lvImages.View = System.Windows.Forms.View.List
        '
        'UcRoundedPanel1
        '
        Me.UcRoundedPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel1.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel1.Location = New System.Drawing.Point(320, 120)
        Me.UcRoundedPanel1.Name = "UcRoundedPanel1"
        Me.UcRoundedPanel1.Size = New System.Drawing.Size(304, 512)
        Me.UcRoundedPanel1.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(328, 464)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(213, 16)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Images of this apartment (floorplans etc.):"
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Location = New System.Drawing.Point(336, 416)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(264, 168)
        Me.ListView1.TabIndex = 28
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'UcRoundedPanel2
        '
        Me.UcRoundedPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel2.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel2.Location = New System.Drawing.Point(8, 480)
        Me.UcRoundedPanel2.Name = "UcRoundedPanel2"
        Me.UcRoundedPanel2.Size = New System.Drawing.Size(310, 152)
        Me.UcRoundedPanel2.TabIndex = 29
        '
        'UcRoundedPanel3
        '
        Me.UcRoundedPanel3.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel3.Location = New System.Drawing.Point(7, 55)
        Me.UcRoundedPanel3.Name = "UcRoundedPanel3"
        Me.UcRoundedPanel3.Size = New System.Drawing.Size(310, 125)
        Me.UcRoundedPanel3.TabIndex = 29
        '
        'UcRoundedPanel4
        '
        Me.UcRoundedPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel4.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel4.Location = New System.Drawing.Point(7, 180)
        Me.UcRoundedPanel4.Name = "UcRoundedPanel4"
        Me.UcRoundedPanel4.Size = New System.Drawing.Size(310, 295)
        Me.UcRoundedPanel4.TabIndex = 29
        '
        'UcRoundedPanel5
        '
        Me.UcRoundedPanel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel5.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel5.Location = New System.Drawing.Point(8, 7)
        Me.UcRoundedPanel5.Name = "UcRoundedPanel5"
        Me.UcRoundedPanel5.Size = New System.Drawing.Size(616, 40)
        Me.UcRoundedPanel5.TabIndex = 29
        '
        'UcRoundedPanel6
        '
        Me.UcRoundedPanel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel6.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel6.Location = New System.Drawing.Point(320, 49)
        Me.UcRoundedPanel6.Name = "UcRoundedPanel6"
        Me.UcRoundedPanel6.Size = New System.Drawing.Size(304, 73)
        Me.UcRoundedPanel6.TabIndex = 29
        '
        'imgSpellCheck
        '
        Me.imgSpellCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgSpellCheck.Image = CType(resources.GetObject("imgSpellCheck.Image"), System.Drawing.Image)
        Me.imgSpellCheck.Location = New System.Drawing.Point(552, 12)
        Me.imgSpellCheck.Name = "imgSpellCheck"
        Me.imgSpellCheck.Size = New System.Drawing.Size(51, 23)
        Me.imgSpellCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSpellCheck.TabIndex = 31
        Me.imgSpellCheck.TabStop = False
        '
        'ctlUnit
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.imgSpellCheck)
        Me.Controls.Add(Me.chkAvailable)
        Me.Controls.Add(Me.txtAvailabilty)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPrice)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lvImages)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.UcRoundedPanel1)
        Me.Controls.Add(Me.cmdAlterIncludes)
        Me.Controls.Add(Me.txtContactInformation)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkIncluded)
        Me.Controls.Add(Me.chkListNotIncluded)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.UcRoundedPanel2)
        Me.Controls.Add(Me.UcRoundedPanel3)
        Me.Controls.Add(Me.UcRoundedPanel4)
        Me.Controls.Add(Me.UcRoundedPanel5)
        Me.Controls.Add(Me.UcRoundedPanel6)
        Me.Name = "ctlUnit"
        Me.Size = New System.Drawing.Size(624, 640)
        Me.ResumeLayout(False)

    End Sub

End Class
