Imports System.Windows.Forms

Partial Class FormPages2
    Inherits System.Windows.Forms.Form

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CheckPreview As System.Windows.Forms.CheckBox
    Friend WithEvents ButClose As System.Windows.Forms.Button
    Friend WithEvents ListViewPages As System.Windows.Forms.ListView
    Friend WithEvents ImageListPages As System.Windows.Forms.ImageList
    Friend WithEvents PanelBack As System.Windows.Forms.Panel
    Friend WithEvents PanelListbox As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents butCopyPage As System.Windows.Forms.Button
    Friend WithEvents butGotoPage As System.Windows.Forms.Button
    Friend WithEvents butNewPage As System.Windows.Forms.Button
    Friend WithEvents butDeletePage As System.Windows.Forms.Button
    Friend WithEvents ImageListMenuPages As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents butRenamePage As System.Windows.Forms.Button
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPages2))
        Me.PanelBack = New System.Windows.Forms.Panel()
        Me.PanelListbox = New System.Windows.Forms.Panel()
        Me.ListViewPages = New System.Windows.Forms.ListView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.butRenamePage = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.butCopyPage = New System.Windows.Forms.Button()
        Me.butGotoPage = New System.Windows.Forms.Button()
        Me.butNewPage = New System.Windows.Forms.Button()
        Me.butDeletePage = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButClose = New System.Windows.Forms.Button()
        Me.CheckPreview = New System.Windows.Forms.CheckBox()
        Me.ImageListMenuPages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.ImageListPages = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelBack.SuspendLayout()
        Me.PanelListbox.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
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
        Me.PanelListbox.Controls.Add(Me.ListViewPages)
        Me.PanelListbox.Controls.Add(Me.Panel2)
        Me.PanelListbox.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.PanelListbox, "PanelListbox")
        Me.PanelListbox.Name = "PanelListbox"
        '
        'ListViewPages
        '
        resources.ApplyResources(Me.ListViewPages, "ListViewPages")
        Me.ListViewPages.Name = "ListViewPages"
        Me.ListViewPages.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewPages.UseCompatibleStateImageBehavior = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.butRenamePage)
        Me.Panel2.Controls.Add(Me.butCopyPage)
        Me.Panel2.Controls.Add(Me.butGotoPage)
        Me.Panel2.Controls.Add(Me.butNewPage)
        Me.Panel2.Controls.Add(Me.butDeletePage)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'butRenamePage
        '
        resources.ApplyResources(Me.butRenamePage, "butRenamePage")
        Me.butRenamePage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butRenamePage.ImageList = Me.ImageList1
        Me.butRenamePage.Name = "butRenamePage"
        Me.ToolTip1.SetToolTip(Me.butRenamePage, resources.GetString("butRenamePage.ToolTip"))
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'butCopyPage
        '
        resources.ApplyResources(Me.butCopyPage, "butCopyPage")
        Me.butCopyPage.ImageList = Me.ImageList1
        Me.butCopyPage.Name = "butCopyPage"
        Me.ToolTip1.SetToolTip(Me.butCopyPage, resources.GetString("butCopyPage.ToolTip"))
        '
        'butGotoPage
        '
        resources.ApplyResources(Me.butGotoPage, "butGotoPage")
        Me.butGotoPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butGotoPage.ImageList = Me.ImageList1
        Me.butGotoPage.Name = "butGotoPage"
        Me.ToolTip1.SetToolTip(Me.butGotoPage, resources.GetString("butGotoPage.ToolTip"))
        '
        'butNewPage
        '
        resources.ApplyResources(Me.butNewPage, "butNewPage")
        Me.butNewPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butNewPage.ImageList = Me.ImageList1
        Me.butNewPage.Name = "butNewPage"
        Me.ToolTip1.SetToolTip(Me.butNewPage, resources.GetString("butNewPage.ToolTip"))
        '
        'butDeletePage
        '
        resources.ApplyResources(Me.butDeletePage, "butDeletePage")
        Me.butDeletePage.ImageList = Me.ImageList1
        Me.butDeletePage.Name = "butDeletePage"
        Me.ToolTip1.SetToolTip(Me.butDeletePage, resources.GetString("butDeletePage.ToolTip"))
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.CheckPreview)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ButClose)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'ButClose
        '
        Me.ButClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButClose.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ButClose, "ButClose")
        Me.ButClose.Name = "ButClose"
        '
        'CheckPreview
        '
        resources.ApplyResources(Me.CheckPreview, "CheckPreview")
        Me.CheckPreview.Checked = True
        Me.CheckPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPreview.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CheckPreview.Name = "CheckPreview"
        Me.CheckPreview.UseVisualStyleBackColor = True
        '
        'ImageListMenuPages
        '
        Me.ImageListMenuPages.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageListMenuPages.ImageStream = CType(resources.GetObject("ImageListMenuPages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMenuPages.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListMenuPages.Images.SetKeyName(0, "")
        Me.ImageListMenuPages.Images.SetKeyName(1, "")
        Me.ImageListMenuPages.Images.SetKeyName(2, "")
        Me.ImageListMenuPages.Images.SetKeyName(3, "")
        Me.ImageListMenuPages.Images.SetKeyName(4, "")
        '
        'Splitter2
        '
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.TabStop = False
        '
        'ImageListPages
        '
        Me.ImageListPages.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.ImageListPages, "ImageListPages")
        Me.ImageListPages.TransparentColor = System.Drawing.Color.Transparent
        '
        'FormPages2
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.ButClose
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.PanelBack)
        Me.MinimizeBox = False
        Me.Name = "FormPages2"
        Me.ShowInTaskbar = False
        Me.PanelBack.ResumeLayout(False)
        Me.PanelListbox.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
