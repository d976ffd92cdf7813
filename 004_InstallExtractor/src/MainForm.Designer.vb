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
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents txtData As System.Windows.Forms.TextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.txtData = New System.Windows.Forms.TextBox()
		Me.SuspendLayout()
		' 
		' Button1
		' 
		Me.Button1.Location = New System.Drawing.Point(440, 184)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(56, 40)
		Me.Button1.TabIndex = 0
		Me.Button1.Text = "Button1"
		' 
		' txtData
		' 
		Me.txtData.Location = New System.Drawing.Point(16, 8)
		Me.txtData.Multiline = True
		Me.txtData.Name = "txtData"
		Me.txtData.Size = New System.Drawing.Size(376, 144)
		Me.txtData.TabIndex = 1
		Me.txtData.Text = "TextBox1"
		' 
		' MainForm
		' 
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(544, 245)
		Me.Controls.Add(Me.txtData)
		Me.Controls.Add(Me.Button1)
		Me.Name = "MainForm"
		Me.Text = "TaskIM Data Extractor"
		Me.ResumeLayout(False)

	End Sub

End Class
