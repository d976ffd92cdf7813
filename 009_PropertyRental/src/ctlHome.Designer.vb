<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlHome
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
    Friend WithEvents CtlTree1 As PropertyRental.ctlTree
    Friend WithEvents pnlEditor As System.Windows.Forms.Panel
    Friend WithEvents CtlProperty1 As PropertyRental.ctlProperty
    Friend WithEvents CtlUnit1 As PropertyRental.ctlUnit
    Friend WithEvents pnlLocation As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbState As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents picMap As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBlank As System.Windows.Forms.Button
    Friend WithEvents cmdSetMap As System.Windows.Forms.Button
    Friend WithEvents dlgAddPic As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UcRoundedPanel1 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel2 As CalleVo.ucRoundedPanel
    Friend WithEvents UcRoundedPanel3 As CalleVo.ucRoundedPanel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CtlTree1 = New PropertyRental.ctlTree
        Me.pnlEditor = New System.Windows.Forms.Panel
        Me.CtlProperty1 = New PropertyRental.ctlProperty
        Me.CtlUnit1 = New PropertyRental.ctlUnit
        Me.pnlLocation = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbCountry = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbState = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.picMap = New System.Windows.Forms.PictureBox
        Me.cmdBlank = New System.Windows.Forms.Button
        Me.cmdSetMap = New System.Windows.Forms.Button
        Me.dlgAddPic = New System.Windows.Forms.OpenFileDialog
        Me.UcRoundedPanel1 = New CalleVo.ucRoundedPanel
        Me.UcRoundedPanel2 = New CalleVo.ucRoundedPanel
        Me.UcRoundedPanel3 = New CalleVo.ucRoundedPanel
        Me.pnlEditor.SuspendLayout()
        Me.pnlLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtlTree1
        '
        Me.CtlTree1.Dock = System.Windows.Forms.DockStyle.Left
        Me.CtlTree1.Location = New System.Drawing.Point(0, 0)
        Me.CtlTree1.Name = "CtlTree1"
        Me.CtlTree1.Size = New System.Drawing.Size(224, 469)
        Me.CtlTree1.TabIndex = 0
        '
        'pnlEditor
        '
        Me.pnlEditor.AutoScroll = True
        Me.pnlEditor.BackColor = System.Drawing.Color.Transparent
        Me.pnlEditor.Controls.Add(Me.pnlLocation)
        Me.pnlEditor.Controls.Add(Me.CtlProperty1)
        Me.pnlEditor.Controls.Add(Me.CtlUnit1)
        Me.pnlEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEditor.Location = New System.Drawing.Point(224, 0)
        Me.pnlEditor.Name = "pnlEditor"
        Me.pnlEditor.Size = New System.Drawing.Size(552, 469)
        Me.pnlEditor.TabIndex = 1
        '
        'CtlProperty1
        '
        Me.CtlProperty1.Location = New System.Drawing.Point(0, 0)
        Me.CtlProperty1.Name = "CtlProperty1"
        Me.CtlProperty1.Size = New System.Drawing.Size(624, 552)
        Me.CtlProperty1.TabIndex = 0
        Me.CtlProperty1.Visible = False
        '
        'CtlUnit1
        '
        Me.CtlUnit1.Location = New System.Drawing.Point(0, 0)
        Me.CtlUnit1.Name = "CtlUnit1"
        Me.CtlUnit1.Size = New System.Drawing.Size(624, 640)
        Me.CtlUnit1.TabIndex = 1
        Me.CtlUnit1.Visible = False
        '
        'pnlLocation
        '
        Me.pnlLocation.Controls.Add(Me.Label1)
        Me.pnlLocation.Controls.Add(Me.txtName)
        Me.pnlLocation.Controls.Add(Me.Label2)
        Me.pnlLocation.Controls.Add(Me.cmbCountry)
        Me.pnlLocation.Controls.Add(Me.Label3)
        Me.pnlLocation.Controls.Add(Me.cmbState)
        Me.pnlLocation.Controls.Add(Me.Label4)
        Me.pnlLocation.Controls.Add(Me.txtDescription)
        Me.pnlLocation.Controls.Add(Me.Label5)
        Me.pnlLocation.Controls.Add(Me.picMap)
        Me.pnlLocation.Controls.Add(Me.cmdBlank)
        Me.pnlLocation.Controls.Add(Me.cmdSetMap)
        Me.pnlLocation.Controls.Add(Me.UcRoundedPanel3)
        Me.pnlLocation.Controls.Add(Me.UcRoundedPanel2)
        Me.pnlLocation.Controls.Add(Me.UcRoundedPanel1)
        Me.pnlLocation.Location = New System.Drawing.Point(0, 0)
        Me.pnlLocation.Name = "pnlLocation"
        Me.pnlLocation.Size = New System.Drawing.Size(624, 360)
        Me.pnlLocation.TabIndex = 2
        Me.pnlLocation.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(24, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Town/City:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(96, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(504, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(40, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 16)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Country:"
        '
        'cmbCountry
        '
        Me.cmbCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCountry.Location = New System.Drawing.Point(96, 40)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Size = New System.Drawing.Size(200, 21)
        Me.cmbCountry.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(312, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 16)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "State/Province:"
        '
        'cmbState
        '
        Me.cmbState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbState.Location = New System.Drawing.Point(400, 40)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(200, 21)
        Me.cmbState.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(16, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(236, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Location Description (what this area is like):"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(16, 104)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(288, 232)
        Me.txtDescription.TabIndex = 4
        Me.txtDescription.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(328, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Map of this location:"
        '
        'picMap
        '
        Me.picMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMap.Location = New System.Drawing.Point(328, 104)
        Me.picMap.Name = "picMap"
        Me.picMap.Size = New System.Drawing.Size(280, 200)
        Me.picMap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMap.TabIndex = 15
        Me.picMap.TabStop = False
        '
        'cmdBlank
        '
        Me.cmdBlank.Location = New System.Drawing.Point(328, 313)
        Me.cmdBlank.Name = "cmdBlank"
        Me.cmdBlank.Size = New System.Drawing.Size(80, 23)
        Me.cmdBlank.TabIndex = 6
        Me.cmdBlank.Text = "Remove Map"
        '
        'cmdSetMap
        '
        Me.cmdSetMap.Location = New System.Drawing.Point(416, 313)
        Me.cmdSetMap.Name = "cmdSetMap"
        Me.cmdSetMap.Size = New System.Drawing.Size(192, 23)
        Me.cmdSetMap.TabIndex = 5
        Me.cmdSetMap.Text = "SetMap"
        '
        'UcRoundedPanel1
        '
        Me.UcRoundedPanel1.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel1.Location = New System.Drawing.Point(8, 3)
        Me.UcRoundedPanel1.Name = "UcRoundedPanel1"
        Me.UcRoundedPanel1.Size = New System.Drawing.Size(608, 72)
        Me.UcRoundedPanel1.TabIndex = 20
        '
        'UcRoundedPanel2
        '
        Me.UcRoundedPanel2.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel2.Location = New System.Drawing.Point(8, 80)
        Me.UcRoundedPanel2.Name = "UcRoundedPanel2"
        Me.UcRoundedPanel2.Size = New System.Drawing.Size(304, 272)
        Me.UcRoundedPanel2.TabIndex = 20
        '
        'UcRoundedPanel3
        '
        Me.UcRoundedPanel3.BackColor = System.Drawing.Color.White
        Me.UcRoundedPanel3.Location = New System.Drawing.Point(320, 80)
        Me.UcRoundedPanel3.Name = "UcRoundedPanel3"
        Me.UcRoundedPanel3.Size = New System.Drawing.Size(296, 272)
        Me.UcRoundedPanel3.TabIndex = 20
        '
        'ctlHome
        '
        Me.Controls.Add(Me.pnlEditor)
        Me.Controls.Add(Me.CtlTree1)
        Me.Name = "ctlHome"
        Me.Size = New System.Drawing.Size(776, 469)
        Me.pnlEditor.ResumeLayout(False)
        Me.pnlLocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
