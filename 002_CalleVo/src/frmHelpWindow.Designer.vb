Partial Class frmHelpWindow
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

    Friend WithEvents lblHelpText As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHelpWindow))
        Me.lblHelpText = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblHelpText
        '
        Me.lblHelpText.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(240, Byte), CType(0, Byte))
        Me.lblHelpText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpText.Location = New System.Drawing.Point(8, 8)
        Me.lblHelpText.Name = "lblHelpText"
        Me.lblHelpText.Size = New System.Drawing.Size(224, 131)
        Me.lblHelpText.TabIndex = 0
        Me.lblHelpText.Text = "Label1"
        '
        'frmHelpWindow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(268, 145)
        Me.Controls.Add(Me.lblHelpText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmHelpWindow"
        Me.Text = "frmHelpWindow"
        Me.ResumeLayout(False)

    End Sub

End Class
