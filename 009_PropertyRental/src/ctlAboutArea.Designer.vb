Partial Class ctlAboutArea
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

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

    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents chkPageActive As System.Windows.Forms.CheckBox
    Friend WithEvents imgSpellCheck As System.Windows.Forms.PictureBox
    Friend WithEvents UcRoundedPanel1 As CalleVo.ucRoundedPanel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlAboutArea))
        Me.chkPageActive = New System.Windows.Forms.CheckBox()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.imgSpellCheck = New System.Windows.Forms.PictureBox()
        Me.UcRoundedPanel1 = New CalleVo.ucRoundedPanel()
        Me.SuspendLayout()
        '
        'chkPageActive
        '
        Me.chkPageActive.BackColor = System.Drawing.Color.White
        Me.chkPageActive.Location = New System.Drawing.Point(10, 3)
        Me.chkPageActive.Name = "chkPageActive"
        Me.chkPageActive.Size = New System.Drawing.Size(136, 24)
        Me.chkPageActive.TabIndex = 2
        Me.chkPageActive.Text = "Enable This Page"
        Me.chkPageActive.Visible = False
        '
        'txtDetails
        '
        Me.txtDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDetails.Location = New System.Drawing.Point(8, 24)
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails.Size = New System.Drawing.Size(376, 320)
        Me.txtDetails.TabIndex = 3
        Me.txtDetails.Text = ""
        '
        'imgSpellCheck
        '
        Me.imgSpellCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgSpellCheck.Image = CType(resources.GetObject("imgSpellCheck.Image"), System.Drawing.Image)
        Me.imgSpellCheck.Location = New System.Drawing.Point(331, 2)
        Me.imgSpellCheck.Name = "imgSpellCheck"
        Me.imgSpellCheck.Size = New System.Drawing.Size(51, 23)
        Me.imgSpellCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSpellCheck.TabIndex = 18
        Me.imgSpellCheck.TabStop = False
        '
        'UcRoundedPanel1
        '
        Me.UcRoundedPanel1.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcRoundedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UcRoundedPanel1.Name = "UcRoundedPanel1"
        Me.UcRoundedPanel1.Size = New System.Drawing.Size(400, 360)
        Me.UcRoundedPanel1.TabIndex = 19
        '
        'ctlAboutArea
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.imgSpellCheck)
        Me.Controls.Add(Me.chkPageActive)
        Me.Controls.Add(Me.UcRoundedPanel1)
        Me.Name = "ctlAboutArea"
        Me.Size = New System.Drawing.Size(400, 360)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
