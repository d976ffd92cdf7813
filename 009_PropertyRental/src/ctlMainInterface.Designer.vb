Partial Class ctlMainInterface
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
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    Friend WithEvents tabNews As System.Windows.Forms.TabPage
    Friend WithEvents tabArea As System.Windows.Forms.TabPage
    Friend WithEvents tabContactInfo As System.Windows.Forms.TabPage
    Friend WithEvents tabCorporateInformation As System.Windows.Forms.TabPage
    Friend WithEvents CtlCorporateInformation1 As PropertyRental.ctlCorporateInformation
    Friend WithEvents CtlContactInformation1 As PropertyRental.ctlContactInformation
    Friend WithEvents CtlAboutArea1 As PropertyRental.ctlAboutArea
    Friend WithEvents CtlNews1 As PropertyRental.ctlNews
    Friend WithEvents CtlHome1 As PropertyRental.ctlHome
    Friend WithEvents tabsMain As System.Windows.Forms.TabControl
    Friend WithEvents tabSplash As System.Windows.Forms.TabPage
    Friend WithEvents CtlSplash1 As PropertyRental.ctlSplash
    Friend WithEvents tabProperties As System.Windows.Forms.TabPage
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlMainInterface))
        Me.tabsMain = New System.Windows.Forms.TabControl
        Me.tabSplash = New System.Windows.Forms.TabPage
        Me.CtlSplash1 = New PropertyRental.ctlSplash
        Me.tabNews = New System.Windows.Forms.TabPage
        Me.CtlNews1 = New PropertyRental.ctlNews
        Me.tabContactInfo = New System.Windows.Forms.TabPage
        Me.CtlContactInformation1 = New PropertyRental.ctlContactInformation
        Me.tabProperties = New System.Windows.Forms.TabPage
        Me.CtlHome1 = New PropertyRental.ctlHome
        Me.tabArea = New System.Windows.Forms.TabPage
        Me.CtlAboutArea1 = New PropertyRental.ctlAboutArea
        Me.tabCorporateInformation = New System.Windows.Forms.TabPage
        Me.CtlCorporateInformation1 = New PropertyRental.ctlCorporateInformation
        Me.tabImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tabsMain.SuspendLayout()
        Me.tabSplash.SuspendLayout()
        Me.tabNews.SuspendLayout()
        Me.tabContactInfo.SuspendLayout()
        Me.tabProperties.SuspendLayout()
        Me.tabArea.SuspendLayout()
        Me.tabCorporateInformation.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabsMain
        '
        Me.tabsMain.Controls.Add(Me.tabSplash)
        Me.tabsMain.Controls.Add(Me.tabProperties)
        Me.tabsMain.Controls.Add(Me.tabArea)
        Me.tabsMain.Controls.Add(Me.tabContactInfo)
        Me.tabsMain.Controls.Add(Me.tabNews)
        Me.tabsMain.Controls.Add(Me.tabCorporateInformation)
        Me.tabsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabsMain.HotTrack = True
        Me.tabsMain.ImageList = Me.tabImages
        Me.tabsMain.Location = New System.Drawing.Point(0, 0)
        Me.tabsMain.Name = "tabsMain"
        Me.tabsMain.SelectedIndex = 0
        Me.tabsMain.ShowToolTips = True
        Me.tabsMain.Size = New System.Drawing.Size(784, 512)
        Me.tabsMain.TabIndex = 0
        '
        'tabSplash
        '
        Me.tabSplash.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabSplash.Controls.Add(Me.CtlSplash1)
        Me.tabSplash.ImageIndex = 0
        Me.tabSplash.Location = New System.Drawing.Point(4, 39)
        Me.tabSplash.Name = "tabSplash"
        Me.tabSplash.Size = New System.Drawing.Size(776, 469)
        Me.tabSplash.TabIndex = 5
        Me.tabSplash.ToolTipText = "This is the main screen that people will first see when they come to your site."
        '
        'CtlSplash1
        '
        Me.CtlSplash1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CtlSplash1.BackgroundImage = CType(resources.GetObject("CtlSplash1.BackgroundImage"), System.Drawing.Image)
        Me.CtlSplash1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlSplash1.Location = New System.Drawing.Point(0, 0)
        Me.CtlSplash1.Name = "CtlSplash1"
        Me.CtlSplash1.Size = New System.Drawing.Size(776, 469)
        Me.CtlSplash1.TabIndex = 0
        '
        'tabNews
        '
        Me.tabNews.Controls.Add(Me.CtlNews1)
        Me.tabNews.ImageIndex = 4
        Me.tabNews.Location = New System.Drawing.Point(4, 39)
        Me.tabNews.Name = "tabNews"
        Me.tabNews.Size = New System.Drawing.Size(776, 469)
        Me.tabNews.TabIndex = 1
        Me.tabNews.ToolTipText = "This should be any interesting news about your rental properties."
        '
        'CtlNews1
        '
        Me.CtlNews1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CtlNews1.BackgroundImage = CType(resources.GetObject("CtlNews1.BackgroundImage"), System.Drawing.Image)
        Me.CtlNews1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlNews1.Location = New System.Drawing.Point(0, 0)
        Me.CtlNews1.Name = "CtlNews1"
        Me.CtlNews1.Size = New System.Drawing.Size(776, 469)
        Me.CtlNews1.TabIndex = 0
        '
        'tabContactInfo
        '
        Me.tabContactInfo.Controls.Add(Me.CtlContactInformation1)
        Me.tabContactInfo.ImageIndex = 3
        Me.tabContactInfo.Location = New System.Drawing.Point(4, 39)
        Me.tabContactInfo.Name = "tabContactInfo"
        Me.tabContactInfo.Size = New System.Drawing.Size(776, 469)
        Me.tabContactInfo.TabIndex = 3
        Me.tabContactInfo.ToolTipText = "This is where you enter contact information for the collection of rental proper" & _
            "ties as a whole."
        '
        'CtlContactInformation1
        '
        Me.CtlContactInformation1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CtlContactInformation1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlContactInformation1.Location = New System.Drawing.Point(0, 0)
        Me.CtlContactInformation1.Name = "CtlContactInformation1"
        Me.CtlContactInformation1.Size = New System.Drawing.Size(776, 469)
        Me.CtlContactInformation1.TabIndex = 0
        '
        'tabProperties
        '
        Me.tabProperties.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabProperties.Controls.Add(Me.CtlHome1)
        Me.tabProperties.ImageIndex = 1
        Me.tabProperties.Location = New System.Drawing.Point(4, 39)
        Me.tabProperties.Name = "tabProperties"
        Me.tabProperties.Size = New System.Drawing.Size(776, 469)
        Me.tabProperties.TabIndex = 0
        Me.tabProperties.ToolTipText = "This is where you set the locations properties and units."
        '
        'CtlHome1
        '
        Me.CtlHome1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CtlHome1.BackgroundImage = CType(resources.GetObject("CtlHome1.BackgroundImage"), System.Drawing.Image)
        Me.CtlHome1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlHome1.Location = New System.Drawing.Point(0, 0)
        Me.CtlHome1.Name = "CtlHome1"
        Me.CtlHome1.Size = New System.Drawing.Size(776, 469)
        Me.CtlHome1.TabIndex = 0
        '
        'tabArea
        '
        Me.tabArea.Controls.Add(Me.CtlAboutArea1)
        Me.tabArea.ImageIndex = 2
        Me.tabArea.Location = New System.Drawing.Point(4, 39)
        Me.tabArea.Name = "tabArea"
        Me.tabArea.Size = New System.Drawing.Size(776, 469)
        Me.tabArea.TabIndex = 2
        Me.tabArea.ToolTipText = "You should describe the area that these locations are found in."
        '
        'CtlAboutArea1
        '
        Me.CtlAboutArea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CtlAboutArea1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlAboutArea1.Location = New System.Drawing.Point(0, 0)
        Me.CtlAboutArea1.Name = "CtlAboutArea1"
        Me.CtlAboutArea1.Size = New System.Drawing.Size(776, 469)
        Me.CtlAboutArea1.TabIndex = 0
        '
        'tabCorporateInformation
        '
        Me.tabCorporateInformation.Controls.Add(Me.CtlCorporateInformation1)
        Me.tabCorporateInformation.ImageIndex = 5
        Me.tabCorporateInformation.Location = New System.Drawing.Point(4, 39)
        Me.tabCorporateInformation.Name = "tabCorporateInformation"
        Me.tabCorporateInformation.Size = New System.Drawing.Size(776, 469)
        Me.tabCorporateInformation.TabIndex = 4
        Me.tabCorporateInformation.ToolTipText = "This is where you enter information about your corporation that might be interest" & _
            "ing to prospective tennants."
        '
        'CtlCorporateInformation1
        '
        Me.CtlCorporateInformation1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CtlCorporateInformation1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlCorporateInformation1.Location = New System.Drawing.Point(0, 0)
        Me.CtlCorporateInformation1.Name = "CtlCorporateInformation1"
        Me.CtlCorporateInformation1.Size = New System.Drawing.Size(776, 469)
        Me.CtlCorporateInformation1.TabIndex = 0
        '
        'tabImages
        '
        Me.tabImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.tabImages.ImageSize = New System.Drawing.Size(80, 32)
        Me.tabImages.ImageStream = CType(resources.GetObject("tabImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tabImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'ctlMainInterface
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.tabsMain)
        Me.Name = "ctlMainInterface"
        Me.Size = New System.Drawing.Size(784, 512)
        Me.tabsMain.ResumeLayout(False)
        Me.tabSplash.ResumeLayout(False)
        Me.tabNews.ResumeLayout(False)
        Me.tabContactInfo.ResumeLayout(False)
        Me.tabProperties.ResumeLayout(False)
        Me.tabArea.ResumeLayout(False)
        Me.tabCorporateInformation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabImages As System.Windows.Forms.ImageList

End Class
