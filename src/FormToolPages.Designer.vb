Partial Class FormToolPages
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents butFindNext As System.Windows.Forms.Button
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckPreview As System.Windows.Forms.CheckBox
    Friend WithEvents PanelBack As System.Windows.Forms.Panel
    Friend WithEvents PanelListbox As System.Windows.Forms.Panel
    Friend WithEvents ListBoxPages As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents butCopyPage As System.Windows.Forms.Button
    Friend WithEvents butGotoPage As System.Windows.Forms.Button
    Friend WithEvents butNewPage As System.Windows.Forms.Button
    Friend WithEvents butDeletePage As System.Windows.Forms.Button
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents butRenamePage As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormToolPages))
        Me.PanelBack = New System.Windows.Forms.Panel
        Me.PanelListbox = New System.Windows.Forms.Panel
        Me.ListBoxPages = New System.Windows.Forms.ListBox
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.butFindNext = New System.Windows.Forms.Button
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckPreview = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.butRenamePage = New System.Windows.Forms.Button
        Me.butCopyPage = New System.Windows.Forms.Button
        Me.butGotoPage = New System.Windows.Forms.Button
        Me.butNewPage = New System.Windows.Forms.Button
        Me.butDeletePage = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.PanelBack.SuspendLayout()
        Me.PanelListbox.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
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
        Me.PanelListbox.Controls.Add(Me.ListBoxPages)
        Me.PanelListbox.Controls.Add(Me.Panel3)
        Me.PanelListbox.Controls.Add(Me.Panel1)
        Me.PanelListbox.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.PanelListbox, "PanelListbox")
        Me.PanelListbox.Name = "PanelListbox"
        '
        'ListBoxPages
        '
        Me.ListBoxPages.ContextMenu = Me.ContextMenu2
        resources.ApplyResources(Me.ListBoxPages, "ListBoxPages")
        Me.ListBoxPages.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxPages.Name = "ListBoxPages"
        Me.ListBoxPages.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.butFindNext)
        Me.Panel3.Controls.Add(Me.txtFind)
        Me.Panel3.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'butFindNext
        '
        Me.butFindNext.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.butFindNext, "butFindNext")
        Me.butFindNext.Name = "butFindNext"
        Me.butFindNext.UseVisualStyleBackColor = True
        '
        'txtFind
        '
        resources.ApplyResources(Me.txtFind, "txtFind")
        Me.txtFind.Name = "txtFind"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Name = "Label1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.CheckPreview)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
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
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Controls.Add(Me.butRenamePage)
        Me.Panel2.Controls.Add(Me.butCopyPage)
        Me.Panel2.Controls.Add(Me.butGotoPage)
        Me.Panel2.Controls.Add(Me.butNewPage)
        Me.Panel2.Controls.Add(Me.butDeletePage)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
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
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'butRenamePage
        '
        resources.ApplyResources(Me.butRenamePage, "butRenamePage")
        Me.butRenamePage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butRenamePage.ImageList = Me.ImageList1
        Me.butRenamePage.Name = "butRenamePage"
        Me.ToolTip1.SetToolTip(Me.butRenamePage, resources.GetString("butRenamePage.ToolTip"))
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
        'Splitter2
        '
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.TabStop = False
        '
        'FormToolPages
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.PanelBack)
        Me.MaximizeBox = False
        Me.Name = "FormToolPages"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.PanelBack.ResumeLayout(False)
        Me.PanelListbox.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
