Partial Public Class UCElement

    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not (m_tabOptions Is Nothing) Then
            RemoveHandler m_tabOptions.ObjetNameChanged, AddressOf Me.UpdateObjetNameInListBox
        End If
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabElement As System.Windows.Forms.TabPage
    Friend WithEvents TabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabActions As System.Windows.Forms.TabPage
    Friend WithEvents TabRollOver As System.Windows.Forms.TabPage
    Friend WithEvents TabLink As System.Windows.Forms.TabPage
    Public TabPosition As System.Windows.Forms.TabPage
    Friend WithEvents TabPropertyGrid As System.Windows.Forms.TabPage
    Friend WithEvents PanelPropertygrid As System.Windows.Forms.Panel
    Public WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents PropGridHeader2 As LMWebCreatorKernelRes11.PropGridHeader
    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Friend WithEvents ImageListPG As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents TimerClickDown As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents ImageListMenuPage As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageListStyleThumbs As System.Windows.Forms.ImageList
    Friend WithEvents ImageListOeilCadenas As System.Windows.Forms.ImageList
    Friend WithEvents ImageListPlusMoins As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCElement))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.ImageListPG = New System.Windows.Forms.ImageList(Me.components)
        Me.TimerClickDown = New System.Windows.Forms.Timer(Me.components)
        Me.ImageListMenuPage = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabElement = New System.Windows.Forms.TabPage
        Me.TabGeneral = New System.Windows.Forms.TabPage
        Me.TabActions = New System.Windows.Forms.TabPage
        Me.TabRollOver = New System.Windows.Forms.TabPage
        Me.TabLink = New System.Windows.Forms.TabPage
        Me.TabPosition = New System.Windows.Forms.TabPage
        Me.TabPropertyGrid = New System.Windows.Forms.TabPage
        Me.PanelPropertygrid = New System.Windows.Forms.Panel
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid
        Me.PropGridHeader2 = New LMWebCreatorKernelRes11.PropGridHeader
        Me.ImageListStyleThumbs = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListOeilCadenas = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListPlusMoins = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPropertyGrid.SuspendLayout()
        Me.PanelPropertygrid.SuspendLayout()
        Me.SuspendLayout()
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
        'ImageListPG
        '
        Me.ImageListPG.ImageStream = CType(resources.GetObject("ImageListPG.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPG.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListPG.Images.SetKeyName(0, "")
        Me.ImageListPG.Images.SetKeyName(1, "")
        Me.ImageListPG.Images.SetKeyName(2, "")
        Me.ImageListPG.Images.SetKeyName(3, "")
        '
        'TimerClickDown
        '
        Me.TimerClickDown.Interval = 50
        '
        'ImageListMenuPage
        '
        Me.ImageListMenuPage.ImageStream = CType(resources.GetObject("ImageListMenuPage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMenuPage.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListMenuPage.Images.SetKeyName(0, "")
        Me.ImageListMenuPage.Images.SetKeyName(1, "")
        Me.ImageListMenuPage.Images.SetKeyName(2, "")
        Me.ImageListMenuPage.Images.SetKeyName(3, "")
        Me.ImageListMenuPage.Images.SetKeyName(4, "")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabElement)
        Me.TabControl1.Controls.Add(Me.TabGeneral)
        Me.TabControl1.Controls.Add(Me.TabActions)
        Me.TabControl1.Controls.Add(Me.TabRollOver)
        Me.TabControl1.Controls.Add(Me.TabLink)
        Me.TabControl1.Controls.Add(Me.TabPosition)
        Me.TabControl1.Controls.Add(Me.TabPropertyGrid)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabElement
        '
        resources.ApplyResources(Me.TabElement, "TabElement")
        Me.TabElement.BackColor = System.Drawing.Color.Transparent
        Me.TabElement.Name = "TabElement"
        Me.TabElement.UseVisualStyleBackColor = True
        '
        'TabGeneral
        '
        resources.ApplyResources(Me.TabGeneral, "TabGeneral")
        Me.TabGeneral.BackColor = System.Drawing.Color.Transparent
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.UseVisualStyleBackColor = True
        '
        'TabActions
        '
        resources.ApplyResources(Me.TabActions, "TabActions")
        Me.TabActions.BackColor = System.Drawing.Color.Transparent
        Me.TabActions.Name = "TabActions"
        Me.TabActions.UseVisualStyleBackColor = True
        '
        'TabRollOver
        '
        resources.ApplyResources(Me.TabRollOver, "TabRollOver")
        Me.TabRollOver.Name = "TabRollOver"
        Me.TabRollOver.UseVisualStyleBackColor = True
        '
        'TabLink
        '
        resources.ApplyResources(Me.TabLink, "TabLink")
        Me.TabLink.BackColor = System.Drawing.Color.Transparent
        Me.TabLink.Name = "TabLink"
        Me.TabLink.UseVisualStyleBackColor = True
        '
        'TabPosition
        '
        resources.ApplyResources(Me.TabPosition, "TabPosition")
        Me.TabPosition.Name = "TabPosition"
        Me.TabPosition.UseVisualStyleBackColor = True
        '
        'TabPropertyGrid
        '
        Me.TabPropertyGrid.BackColor = System.Drawing.Color.Transparent
        Me.TabPropertyGrid.Controls.Add(Me.PanelPropertygrid)
        resources.ApplyResources(Me.TabPropertyGrid, "TabPropertyGrid")
        Me.TabPropertyGrid.Name = "TabPropertyGrid"
        Me.TabPropertyGrid.UseVisualStyleBackColor = True
        '
        'PanelPropertygrid
        '
        Me.PanelPropertygrid.Controls.Add(Me.PropertyGrid)
        Me.PanelPropertygrid.Controls.Add(Me.PropGridHeader2)
        resources.ApplyResources(Me.PanelPropertygrid, "PanelPropertygrid")
        Me.PanelPropertygrid.ForeColor = System.Drawing.SystemColors.Control
        Me.PanelPropertygrid.Name = "PanelPropertygrid"
        '
        'PropertyGrid
        '
        Me.PropertyGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.PropertyGrid.CommandsBackColor = System.Drawing.SystemColors.Control
        Me.PropertyGrid.CommandsForeColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.PropertyGrid, "PropertyGrid")
        Me.PropertyGrid.ForeColor = System.Drawing.SystemColors.Control
        Me.PropertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.ToolbarVisible = False
        '
        'PropGridHeader2
        '
        Me.PropGridHeader2.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.PropGridHeader2, "PropGridHeader2")
        Me.PropGridHeader2.Name = "PropGridHeader2"
        '
        'ImageListStyleThumbs
        '
        Me.ImageListStyleThumbs.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.ImageListStyleThumbs, "ImageListStyleThumbs")
        Me.ImageListStyleThumbs.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageListOeilCadenas
        '
        Me.ImageListOeilCadenas.ImageStream = CType(resources.GetObject("ImageListOeilCadenas.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListOeilCadenas.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOeilCadenas.Images.SetKeyName(0, "")
        Me.ImageListOeilCadenas.Images.SetKeyName(1, "")
        Me.ImageListOeilCadenas.Images.SetKeyName(2, "")
        Me.ImageListOeilCadenas.Images.SetKeyName(3, "")
        '
        'ImageListPlusMoins
        '
        Me.ImageListPlusMoins.ImageStream = CType(resources.GetObject("ImageListPlusMoins.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPlusMoins.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListPlusMoins.Images.SetKeyName(0, "")
        Me.ImageListPlusMoins.Images.SetKeyName(1, "")
        '
        'UCElement
        '
        Me.Controls.Add(Me.TabControl1)
        resources.ApplyResources(Me, "$this")
        Me.Name = "UCElement"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPropertyGrid.ResumeLayout(False)
        Me.PanelPropertygrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
