Partial Class FormBarElement
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Friend WithEvents PanelControlElement As System.Windows.Forms.Panel
	Friend WithEvents panTitle As System.Windows.Forms.Panel
	Friend WithEvents panTitleInner As System.Windows.Forms.Panel
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents panTitleButtons As System.Windows.Forms.Panel
	Friend WithEvents butTitleClose As System.Windows.Forms.PictureBox
	Friend WithEvents butPin As System.Windows.Forms.PictureBox
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents ButClose As System.Windows.Forms.Button
	Friend WithEvents ImageListPages As System.Windows.Forms.ImageList

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents PanelBack As System.Windows.Forms.Panel
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents ImageListMenuPages As System.Windows.Forms.ImageList
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBarElement))
		Me.PanelBack = New System.Windows.Forms.Panel()
		Me.PanelControlElement = New System.Windows.Forms.Panel()
		Me.panTitle = New System.Windows.Forms.Panel()
		Me.panTitleInner = New System.Windows.Forms.Panel()
		Me.lblTitle = New System.Windows.Forms.Label()
		Me.panTitleButtons = New System.Windows.Forms.Panel()
		Me.butTitleClose = New System.Windows.Forms.PictureBox()
		Me.butPin = New System.Windows.Forms.PictureBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.ButClose = New System.Windows.Forms.Button()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.ImageListMenuPages = New System.Windows.Forms.ImageList(Me.components)
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ImageListPages = New System.Windows.Forms.ImageList(Me.components)
		Me.PanelBack.SuspendLayout()
		Me.panTitle.SuspendLayout()
		Me.panTitleInner.SuspendLayout()
		Me.panTitleButtons.SuspendLayout()
		CType(Me.butTitleClose, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.butPin, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelBack
		'
		Me.PanelBack.AccessibleDescription = Nothing
		Me.PanelBack.AccessibleName = Nothing
		resources.ApplyResources(Me.PanelBack, "PanelBack")
		Me.PanelBack.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.PanelBack.BackgroundImage = Nothing
		Me.PanelBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PanelBack.Controls.Add(Me.PanelControlElement)
		Me.PanelBack.Controls.Add(Me.panTitle)
		Me.PanelBack.Controls.Add(Me.Panel1)
		Me.PanelBack.Font = Nothing
		Me.PanelBack.ForeColor = System.Drawing.SystemColors.Control
		Me.PanelBack.Name = "PanelBack"
		Me.ToolTip1.SetToolTip(Me.PanelBack, resources.GetString("PanelBack.ToolTip"))
		'
		'PanelControlElement
		'
		Me.PanelControlElement.AccessibleDescription = Nothing
		Me.PanelControlElement.AccessibleName = Nothing
		resources.ApplyResources(Me.PanelControlElement, "PanelControlElement")
		Me.PanelControlElement.BackColor = System.Drawing.SystemColors.Control
		Me.PanelControlElement.BackgroundImage = Nothing
		Me.PanelControlElement.Font = Nothing
		Me.PanelControlElement.ForeColor = System.Drawing.SystemColors.Control
		Me.PanelControlElement.Name = "PanelControlElement"
		Me.ToolTip1.SetToolTip(Me.PanelControlElement, resources.GetString("PanelControlElement.ToolTip"))
		'
		'panTitle
		'
		Me.panTitle.AccessibleDescription = Nothing
		Me.panTitle.AccessibleName = Nothing
		resources.ApplyResources(Me.panTitle, "panTitle")
		Me.panTitle.BackColor = System.Drawing.SystemColors.Control
		Me.panTitle.BackgroundImage = Nothing
		Me.panTitle.Controls.Add(Me.panTitleInner)
		Me.panTitle.Font = Nothing
		Me.panTitle.Name = "panTitle"
		Me.ToolTip1.SetToolTip(Me.panTitle, resources.GetString("panTitle.ToolTip"))
		'
		'panTitleInner
		'
		Me.panTitleInner.AccessibleDescription = Nothing
		Me.panTitleInner.AccessibleName = Nothing
		resources.ApplyResources(Me.panTitleInner, "panTitleInner")
		Me.panTitleInner.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.panTitleInner.BackgroundImage = Nothing
		Me.panTitleInner.Controls.Add(Me.lblTitle)
		Me.panTitleInner.Controls.Add(Me.panTitleButtons)
		Me.panTitleInner.Font = Nothing
		Me.panTitleInner.Name = "panTitleInner"
		Me.ToolTip1.SetToolTip(Me.panTitleInner, resources.GetString("panTitleInner.ToolTip"))
		'
		'lblTitle
		'
		Me.lblTitle.AccessibleDescription = Nothing
		Me.lblTitle.AccessibleName = Nothing
		resources.ApplyResources(Me.lblTitle, "lblTitle")
		Me.lblTitle.Name = "lblTitle"
		Me.ToolTip1.SetToolTip(Me.lblTitle, resources.GetString("lblTitle.ToolTip"))
		'
		'panTitleButtons
		'
		Me.panTitleButtons.AccessibleDescription = Nothing
		Me.panTitleButtons.AccessibleName = Nothing
		resources.ApplyResources(Me.panTitleButtons, "panTitleButtons")
		Me.panTitleButtons.BackgroundImage = Nothing
		Me.panTitleButtons.Controls.Add(Me.butTitleClose)
		Me.panTitleButtons.Controls.Add(Me.butPin)
		Me.panTitleButtons.Font = Nothing
		Me.panTitleButtons.Name = "panTitleButtons"
		Me.ToolTip1.SetToolTip(Me.panTitleButtons, resources.GetString("panTitleButtons.ToolTip"))
		'
		'butTitleClose
		'
		Me.butTitleClose.AccessibleDescription = Nothing
		Me.butTitleClose.AccessibleName = Nothing
		resources.ApplyResources(Me.butTitleClose, "butTitleClose")
		Me.butTitleClose.BackgroundImage = Nothing
		Me.butTitleClose.Font = Nothing
		Me.butTitleClose.ImageLocation = Nothing
		Me.butTitleClose.Name = "butTitleClose"
		Me.butTitleClose.TabStop = False
		Me.ToolTip1.SetToolTip(Me.butTitleClose, resources.GetString("butTitleClose.ToolTip"))
		'
		'butPin
		'
		Me.butPin.AccessibleDescription = Nothing
		Me.butPin.AccessibleName = Nothing
		resources.ApplyResources(Me.butPin, "butPin")
		Me.butPin.BackgroundImage = Nothing
		Me.butPin.Font = Nothing
		Me.butPin.ImageLocation = Nothing
		Me.butPin.Name = "butPin"
		Me.butPin.TabStop = False
		Me.ToolTip1.SetToolTip(Me.butPin, resources.GetString("butPin.ToolTip"))
		'
		'Panel1
		'
		Me.Panel1.AccessibleDescription = Nothing
		Me.Panel1.AccessibleName = Nothing
		resources.ApplyResources(Me.Panel1, "Panel1")
		Me.Panel1.BackColor = System.Drawing.SystemColors.Control
		Me.Panel1.BackgroundImage = Nothing
		Me.Panel1.Controls.Add(Me.Panel3)
		Me.Panel1.Font = Nothing
		Me.Panel1.Name = "Panel1"
		Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
		'
		'Panel3
		'
		Me.Panel3.AccessibleDescription = Nothing
		Me.Panel3.AccessibleName = Nothing
		resources.ApplyResources(Me.Panel3, "Panel3")
		Me.Panel3.BackgroundImage = Nothing
		Me.Panel3.Controls.Add(Me.ButClose)
		Me.Panel3.Font = Nothing
		Me.Panel3.Name = "Panel3"
		Me.ToolTip1.SetToolTip(Me.Panel3, resources.GetString("Panel3.ToolTip"))
		'
		'ButClose
		'
		Me.ButClose.AccessibleDescription = Nothing
		Me.ButClose.AccessibleName = Nothing
		resources.ApplyResources(Me.ButClose, "ButClose")
		Me.ButClose.BackgroundImage = Nothing
		Me.ButClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButClose.Font = Nothing
		Me.ButClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButClose.Name = "ButClose"
		Me.ToolTip1.SetToolTip(Me.ButClose, resources.GetString("ButClose.ToolTip"))
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
		Me.ImageList1.Images.SetKeyName(0, "")
		Me.ImageList1.Images.SetKeyName(1, "")
		Me.ImageList1.Images.SetKeyName(2, "")
		Me.ImageList1.Images.SetKeyName(3, "")
		Me.ImageList1.Images.SetKeyName(4, "")
		Me.ImageList1.Images.SetKeyName(5, "")
		'
		'ImageListMenuPages
		'
		Me.ImageListMenuPages.ImageStream = CType(resources.GetObject("ImageListMenuPages.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageListMenuPages.TransparentColor = System.Drawing.Color.Fuchsia
		Me.ImageListMenuPages.Images.SetKeyName(0, "")
		Me.ImageListMenuPages.Images.SetKeyName(1, "")
		Me.ImageListMenuPages.Images.SetKeyName(2, "")
		Me.ImageListMenuPages.Images.SetKeyName(3, "")
		Me.ImageListMenuPages.Images.SetKeyName(4, "")
		'
		'ImageListPages
		'
		Me.ImageListPages.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		resources.ApplyResources(Me.ImageListPages, "ImageListPages")
		Me.ImageListPages.TransparentColor = System.Drawing.Color.Transparent
		'
		'FormBarElement
		'
		Me.AccessibleDescription = Nothing
		Me.AccessibleName = Nothing
		resources.ApplyResources(Me, "$this")
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.BackgroundImage = Nothing
		Me.CancelButton = Me.ButClose
		Me.Controls.Add(Me.PanelBack)
		Me.DoubleBuffered = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormBarElement"
		Me.ShowInTaskbar = False
		Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
		Me.PanelBack.ResumeLayout(False)
		Me.panTitle.ResumeLayout(False)
		Me.panTitleInner.ResumeLayout(False)
		Me.panTitleInner.PerformLayout()
		Me.panTitleButtons.ResumeLayout(False)
		CType(Me.butTitleClose, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.butPin, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
