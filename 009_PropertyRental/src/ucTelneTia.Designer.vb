Partial Class ucTelneTia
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

	Friend WithEvents lblName As System.Windows.Forms.Label
	Friend WithEvents txtPrice As System.Windows.Forms.TextBox
	Friend WithEvents cmbType As System.Windows.Forms.ComboBox
	Friend WithEvents cmbBeds As System.Windows.Forms.ComboBox
	Friend WithEvents txtDeposit As System.Windows.Forms.TextBox
	Friend WithEvents cmbBaths As System.Windows.Forms.ComboBox
	Friend WithEvents lblLocation As System.Windows.Forms.Label
	Friend WithEvents txtArea As System.Windows.Forms.TextBox
	Friend WithEvents chkActive As System.Windows.Forms.CheckBox
	Friend WithEvents txtAvailability As System.Windows.Forms.TextBox
	Friend WithEvents lblArea As System.Windows.Forms.Label
	Friend WithEvents lblBaths As System.Windows.Forms.Label
	Friend WithEvents lblType As System.Windows.Forms.Label
	Friend WithEvents lblBeds As System.Windows.Forms.Label
	Friend WithEvents lblPrice As System.Windows.Forms.Label
	Friend WithEvents lblDeposit As System.Windows.Forms.Label
	Friend WithEvents lblAvailability As System.Windows.Forms.Label
	Friend WithEvents txtDescription As System.Windows.Forms.TextBox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ucTelneTia))
		Me.lblName = New System.Windows.Forms.Label
		Me.txtPrice = New System.Windows.Forms.TextBox
		Me.chkActive = New System.Windows.Forms.CheckBox
		Me.cmbType = New System.Windows.Forms.ComboBox
		Me.cmbBeds = New System.Windows.Forms.ComboBox
		Me.txtDeposit = New System.Windows.Forms.TextBox
		Me.cmbBaths = New System.Windows.Forms.ComboBox
		Me.lblLocation = New System.Windows.Forms.Label
		Me.txtArea = New System.Windows.Forms.TextBox
		Me.lblArea = New System.Windows.Forms.Label
		Me.lblType = New System.Windows.Forms.Label
		Me.lblBeds = New System.Windows.Forms.Label
		Me.lblBaths = New System.Windows.Forms.Label
		Me.lblPrice = New System.Windows.Forms.Label
		Me.lblDeposit = New System.Windows.Forms.Label
		Me.txtAvailability = New System.Windows.Forms.TextBox
		Me.lblAvailability = New System.Windows.Forms.Label
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'lblName
		'
		Me.lblName.Location = New System.Drawing.Point(8, 5)
		Me.lblName.Name = "lblName"
		Me.lblName.Size = New System.Drawing.Size(304, 23)
		Me.lblName.TabIndex = 0
		'
		'txtPrice
		'
		Me.txtPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtPrice.Location = New System.Drawing.Point(356, 8)
		Me.txtPrice.MaxLength = 40
		Me.txtPrice.Name = "txtPrice"
		Me.txtPrice.Size = New System.Drawing.Size(64, 20)
		Me.txtPrice.TabIndex = 1
		Me.txtPrice.Text = ""
		'
		'chkActive
		'
		Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkActive.Location = New System.Drawing.Point(644, 39)
		Me.chkActive.Name = "chkActive"
		Me.chkActive.Size = New System.Drawing.Size(48, 13)
		Me.chkActive.TabIndex = 2
		Me.chkActive.Text = "List"
		'
		'cmbType
		'
		Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbType.Location = New System.Drawing.Point(548, 8)
		Me.cmbType.Name = "cmbType"
		Me.cmbType.Size = New System.Drawing.Size(144, 21)
		Me.cmbType.TabIndex = 3
		'
		'cmbBeds
		'
		Me.cmbBeds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbBeds.Location = New System.Drawing.Point(455, 8)
		Me.cmbBeds.Name = "cmbBeds"
		Me.cmbBeds.Size = New System.Drawing.Size(48, 21)
		Me.cmbBeds.TabIndex = 3
		'
		'txtDeposit
		'
		Me.txtDeposit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtDeposit.Location = New System.Drawing.Point(356, 36)
		Me.txtDeposit.MaxLength = 40
		Me.txtDeposit.Name = "txtDeposit"
		Me.txtDeposit.Size = New System.Drawing.Size(64, 20)
		Me.txtDeposit.TabIndex = 1
		Me.txtDeposit.Text = ""
		'
		'cmbBaths
		'
		Me.cmbBaths.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbBaths.Location = New System.Drawing.Point(455, 36)
		Me.cmbBaths.Name = "cmbBaths"
		Me.cmbBaths.Size = New System.Drawing.Size(48, 21)
		Me.cmbBaths.TabIndex = 3
		'
		'lblLocation
		'
		Me.lblLocation.Location = New System.Drawing.Point(8, 19)
		Me.lblLocation.Name = "lblLocation"
		Me.lblLocation.Size = New System.Drawing.Size(152, 23)
		Me.lblLocation.TabIndex = 0
		'
		'txtArea
		'
		Me.txtArea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtArea.Location = New System.Drawing.Point(548, 36)
		Me.txtArea.MaxLength = 40
		Me.txtArea.Name = "txtArea"
		Me.txtArea.Size = New System.Drawing.Size(88, 20)
		Me.txtArea.TabIndex = 1
		Me.txtArea.Text = ""
		'
		'lblArea
		'
		Me.lblArea.AutoSize = True
		Me.lblArea.Location = New System.Drawing.Point(504, 39)
		Me.lblArea.Name = "lblArea"
		Me.lblArea.Size = New System.Drawing.Size(28, 16)
		Me.lblArea.TabIndex = 4
		Me.lblArea.Text = "Area"
		'
		'lblType
		'
		Me.lblType.AutoSize = True
		Me.lblType.Location = New System.Drawing.Point(510, 11)
		Me.lblType.Name = "lblType"
		Me.lblType.Size = New System.Drawing.Size(29, 16)
		Me.lblType.TabIndex = 4
		Me.lblType.Text = "Type"
		'
		'lblBeds
		'
		Me.lblBeds.AutoSize = True
		Me.lblBeds.Location = New System.Drawing.Point(423, 11)
		Me.lblBeds.Name = "lblBeds"
		Me.lblBeds.Size = New System.Drawing.Size(30, 16)
		Me.lblBeds.TabIndex = 4
		Me.lblBeds.Text = "Beds"
		'
		'lblBaths
		'
		Me.lblBaths.AutoSize = True
		Me.lblBaths.Location = New System.Drawing.Point(423, 39)
		Me.lblBaths.Name = "lblBaths"
		Me.lblBaths.Size = New System.Drawing.Size(33, 16)
		Me.lblBaths.TabIndex = 4
		Me.lblBaths.Text = "Baths"
		'
		'lblPrice
		'
		Me.lblPrice.AutoSize = True
		Me.lblPrice.Location = New System.Drawing.Point(320, 11)
		Me.lblPrice.Name = "lblPrice"
		Me.lblPrice.Size = New System.Drawing.Size(30, 16)
		Me.lblPrice.TabIndex = 4
		Me.lblPrice.Text = "Price"
		'
		'lblDeposit
		'
		Me.lblDeposit.AutoSize = True
		Me.lblDeposit.Location = New System.Drawing.Point(311, 39)
		Me.lblDeposit.Name = "lblDeposit"
		Me.lblDeposit.Size = New System.Drawing.Size(43, 16)
		Me.lblDeposit.TabIndex = 4
		Me.lblDeposit.Text = "Deposit"
		'
		'txtAvailability
		'
		Me.txtAvailability.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtAvailability.Location = New System.Drawing.Point(216, 36)
		Me.txtAvailability.MaxLength = 40
		Me.txtAvailability.Name = "txtAvailability"
		Me.txtAvailability.Size = New System.Drawing.Size(96, 20)
		Me.txtAvailability.TabIndex = 1
		Me.txtAvailability.Text = ""
		'
		'lblAvailability
		'
		Me.lblAvailability.AutoSize = True
		Me.lblAvailability.Location = New System.Drawing.Point(152, 39)
		Me.lblAvailability.Name = "lblAvailability"
		Me.lblAvailability.Size = New System.Drawing.Size(59, 16)
		Me.lblAvailability.TabIndex = 4
		Me.lblAvailability.Text = "Availablity:"
		'
		'txtDescription
		'
		Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtDescription.Location = New System.Drawing.Point(8, 58)
		Me.txtDescription.MaxLength = 5900
		Me.txtDescription.Multiline = True
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.Size = New System.Drawing.Size(688, 56)
		Me.txtDescription.TabIndex = 1
		Me.txtDescription.Text = ""
		'
		'ucTelneTia
		'
		Me.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
		Me.Controls.Add(Me.lblArea)
		Me.Controls.Add(Me.cmbType)
		Me.Controls.Add(Me.chkActive)
		Me.Controls.Add(Me.txtPrice)
		Me.Controls.Add(Me.lblName)
		Me.Controls.Add(Me.cmbBeds)
		Me.Controls.Add(Me.txtDeposit)
		Me.Controls.Add(Me.cmbBaths)
		Me.Controls.Add(Me.lblLocation)
		Me.Controls.Add(Me.txtArea)
		Me.Controls.Add(Me.lblType)
		Me.Controls.Add(Me.lblBeds)
		Me.Controls.Add(Me.lblBaths)
		Me.Controls.Add(Me.lblPrice)
		Me.Controls.Add(Me.lblDeposit)
		Me.Controls.Add(Me.txtAvailability)
		Me.Controls.Add(Me.lblAvailability)
		Me.Controls.Add(Me.txtDescription)
		Me.Name = "ucTelneTia"
		Me.Size = New System.Drawing.Size(700, 120)
		Me.ResumeLayout(False)

	End Sub

End Class
