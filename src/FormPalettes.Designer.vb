Partial Class FormPalettes
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents ButOK As System.Windows.Forms.Button
    Friend WithEvents PanelBack As System.Windows.Forms.Panel
    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Friend WithEvents PanelListbox As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PanelButPalette As System.Windows.Forms.Panel
    Friend WithEvents butAddColor As System.Windows.Forms.Button
    Friend WithEvents butDelColor As System.Windows.Forms.Button
    Friend WithEvents PanelPropGridPalette As System.Windows.Forms.Panel
    Friend WithEvents ImageListStyleThumbs As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPalettes))
        Me.PanelBack = New System.Windows.Forms.Panel()
        Me.PanelListbox = New System.Windows.Forms.Panel()
        Me.PanelPropGridPalette = New System.Windows.Forms.Panel()
        Me.PanelButPalette = New System.Windows.Forms.Panel()
        Me.butDelColor = New System.Windows.Forms.Button()
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.butAddColor = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.ImageListStyleThumbs = New System.Windows.Forms.ImageList(Me.components)
        Me.ButOK = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelBack.SuspendLayout()
        Me.PanelListbox.SuspendLayout()
        Me.PanelButPalette.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBack
        '
        Me.PanelBack.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PanelBack.Controls.Add(Me.PanelListbox)
        resources.ApplyResources(Me.PanelBack, "PanelBack")
        Me.PanelBack.ForeColor = System.Drawing.SystemColors.Control
        Me.PanelBack.Name = "PanelBack"
        '
        'PanelListbox
        '
        Me.PanelListbox.Controls.Add(Me.PanelPropGridPalette)
        Me.PanelListbox.Controls.Add(Me.PanelButPalette)
        resources.ApplyResources(Me.PanelListbox, "PanelListbox")
        Me.PanelListbox.Name = "PanelListbox"
        '
        'PanelPropGridPalette
        '
        Me.PanelPropGridPalette.BackColor = System.Drawing.SystemColors.Control
        Me.PanelPropGridPalette.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.PanelPropGridPalette, "PanelPropGridPalette")
        Me.PanelPropGridPalette.Name = "PanelPropGridPalette"
        '
        'PanelButPalette
        '
        Me.PanelButPalette.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButPalette.Controls.Add(Me.butDelColor)
        Me.PanelButPalette.Controls.Add(Me.butAddColor)
        resources.ApplyResources(Me.PanelButPalette, "PanelButPalette")
        Me.PanelButPalette.Name = "PanelButPalette"
        '
        'butDelColor
        '
        resources.ApplyResources(Me.butDelColor, "butDelColor")
        Me.butDelColor.ImageList = Me.ImageUtilList
        Me.butDelColor.Name = "butDelColor"
        Me.ToolTip1.SetToolTip(Me.butDelColor, resources.GetString("butDelColor.ToolTip"))
        '
        'ImageUtilList
        '
        Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUtilList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageUtilList.Images.SetKeyName(0, "")
        Me.ImageUtilList.Images.SetKeyName(1, "")
        Me.ImageUtilList.Images.SetKeyName(2, "")
        Me.ImageUtilList.Images.SetKeyName(3, "")
        Me.ImageUtilList.Images.SetKeyName(4, "")
        Me.ImageUtilList.Images.SetKeyName(5, "")
        Me.ImageUtilList.Images.SetKeyName(6, "")
        '
        'butAddColor
        '
        resources.ApplyResources(Me.butAddColor, "butAddColor")
        Me.butAddColor.ImageList = Me.ImageUtilList
        Me.butAddColor.Name = "butAddColor"
        Me.ToolTip1.SetToolTip(Me.butAddColor, resources.GetString("butAddColor.ToolTip"))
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
        'Splitter2
        '
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.TabStop = False
        '
        'ImageListStyleThumbs
        '
        Me.ImageListStyleThumbs.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.ImageListStyleThumbs, "ImageListStyleThumbs")
        Me.ImageListStyleThumbs.TransparentColor = System.Drawing.Color.Transparent
        '
        'ButOK
        '
        Me.ButOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.ButOK, "ButOK")
        Me.ButOK.Name = "ButOK"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButOK)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'FormPalettes
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.ButOK
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.PanelBack)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPalettes"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.PanelBack.ResumeLayout(False)
        Me.PanelListbox.ResumeLayout(False)
        Me.PanelButPalette.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
