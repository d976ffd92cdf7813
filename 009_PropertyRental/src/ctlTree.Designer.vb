Partial Class ctlTree
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents tvView As System.Windows.Forms.TreeView
    Friend WithEvents picAddLocation As System.Windows.Forms.PictureBox
    Friend WithEvents picAddProperty As System.Windows.Forms.PictureBox
    Friend WithEvents picAddUnit As System.Windows.Forms.PictureBox
    Friend WithEvents UcRoundedPanel1 As CalleVo.ucRoundedPanel
    Friend WithEvents TreeImages As System.Windows.Forms.ImageList
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents picDelete As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlTree))
        Me.tvView = New System.Windows.Forms.TreeView()
        Me.TreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.picAddLocation = New System.Windows.Forms.PictureBox()
        Me.picAddProperty = New System.Windows.Forms.PictureBox()
        Me.picAddUnit = New System.Windows.Forms.PictureBox()
        Me.UcRoundedPanel1 = New CalleVo.ucRoundedPanel()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.picDelete = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'tvView
        '
        Me.tvView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvView.HideSelection = False
        Me.tvView.ImageList = Me.TreeImages
        Me.tvView.Location = New System.Drawing.Point(10, 72)
        Me.tvView.Name = "tvView"
        Me.tvView.SelectedImageIndex = 6
        Me.tvView.Size = New System.Drawing.Size(200, 128)
        Me.tvView.TabIndex = 0
        '
        'TreeImages
        '
        Me.TreeImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.TreeImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.TreeImages.ImageStream = CType(resources.GetObject("TreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'picAddLocation
        '
        Me.picAddLocation.Image = CType(resources.GetObject("picAddLocation.Image"), System.Drawing.Image)
        Me.picAddLocation.Location = New System.Drawing.Point(5, 4)
        Me.picAddLocation.Name = "picAddLocation"
        Me.picAddLocation.Size = New System.Drawing.Size(54, 64)
        Me.picAddLocation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAddLocation.TabIndex = 2
        Me.picAddLocation.TabStop = False
        '
        'picAddProperty
        '
        Me.picAddProperty.Image = CType(resources.GetObject("picAddProperty.Image"), System.Drawing.Image)
        Me.picAddProperty.Location = New System.Drawing.Point(59, 4)
        Me.picAddProperty.Name = "picAddProperty"
        Me.picAddProperty.Size = New System.Drawing.Size(47, 64)
        Me.picAddProperty.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAddProperty.TabIndex = 2
        Me.picAddProperty.TabStop = False
        '
        'picAddUnit
        '
        Me.picAddUnit.Image = CType(resources.GetObject("picAddUnit.Image"), System.Drawing.Image)
        Me.picAddUnit.Location = New System.Drawing.Point(106, 4)
        Me.picAddUnit.Name = "picAddUnit"
        Me.picAddUnit.Size = New System.Drawing.Size(34, 64)
        Me.picAddUnit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAddUnit.TabIndex = 2
        Me.picAddUnit.TabStop = False
        '
        'UcRoundedPanel1
        '
        Me.UcRoundedPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRoundedPanel1.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel1.Location = New System.Drawing.Point(1, 1)
        Me.UcRoundedPanel1.Name = "UcRoundedPanel1"
        Me.UcRoundedPanel1.Size = New System.Drawing.Size(227, 416)
        Me.UcRoundedPanel1.TabIndex = 3
        '
        'txtHelp
        '
        Me.txtHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHelp.Enabled = False
        Me.txtHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(6, 208)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.Size = New System.Drawing.Size(208, 192)
        Me.txtHelp.TabIndex = 16
        Me.txtHelp.Text = "A location is the general area where you have your building. This is not the build" & _
            "ing itself but a location like South End Halifax. The description is what this a" & _
            "rea is like. An example would be ""Halifax is a deep water Port City..."")."
        '
        'picDelete
        '
        Me.picDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picDelete.Image = CType(resources.GetObject("picDelete.Image"), System.Drawing.Image)
        Me.picDelete.Location = New System.Drawing.Point(178, 4)
        Me.picDelete.Name = "picDelete"
        Me.picDelete.Size = New System.Drawing.Size(35, 64)
        Me.picDelete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDelete.TabIndex = 2
        Me.picDelete.TabStop = False
        '
        'ctlTree
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.picDelete)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.tvView)
        Me.Controls.Add(Me.picAddUnit)
        Me.Controls.Add(Me.picAddProperty)
        Me.Controls.Add(Me.picAddLocation)
        Me.Controls.Add(Me.UcRoundedPanel1)
        Me.Name = "ctlTree"
        Me.Size = New System.Drawing.Size(224, 416)
        Me.ResumeLayout(False)

    End Sub

End Class
