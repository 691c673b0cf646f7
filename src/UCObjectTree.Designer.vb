Imports System.ComponentModel
Imports System.Windows

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCObjectTree
    Inherits UCObjectTreeBase

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCObjectTree))
        Me.ImageListOeilCadenas = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListPlusMoins = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.butDown = New System.Windows.Forms.Button()
        Me.butUp = New System.Windows.Forms.Button()
        Me.lblZOrder = New System.Windows.Forms.Label()
        Me.butFindNext = New System.Windows.Forms.Button()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New QuaroTor.UCObjectTree.PanelEx()
        Me.PictureBoxTree = New System.Windows.Forms.ListBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListOeilCadenas
        '
        Me.ImageListOeilCadenas.ImageStream = CType(resources.GetObject("ImageListOeilCadenas.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListOeilCadenas.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOeilCadenas.Images.SetKeyName(0, "")
        Me.ImageListOeilCadenas.Images.SetKeyName(1, "")
        Me.ImageListOeilCadenas.Images.SetKeyName(2, "")
        Me.ImageListOeilCadenas.Images.SetKeyName(3, "")
        Me.ImageListOeilCadenas.Images.SetKeyName(4, "visible_icon2.bmp")
        '
        'ImageListPlusMoins
        '
        Me.ImageListPlusMoins.ImageStream = CType(resources.GetObject("ImageListPlusMoins.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPlusMoins.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListPlusMoins.Images.SetKeyName(0, "")
        Me.ImageListPlusMoins.Images.SetKeyName(1, "")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.butDown)
        Me.Panel1.Controls.Add(Me.butUp)
        Me.Panel1.Controls.Add(Me.lblZOrder)
        Me.Panel1.Controls.Add(Me.butFindNext)
        Me.Panel1.Controls.Add(Me.txtFind)
        Me.Panel1.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'butDown
        '
        Me.butDown.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.butDown, "butDown")
        Me.butDown.Name = "butDown"
        Me.butDown.UseVisualStyleBackColor = True
        '
        'butUp
        '
        Me.butUp.BackColor = System.Drawing.Color.White
        Me.butUp.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.butUp, "butUp")
        Me.butUp.Name = "butUp"
        Me.butUp.UseVisualStyleBackColor = False
        '
        'lblZOrder
        '
        resources.ApplyResources(Me.lblZOrder, "lblZOrder")
        Me.lblZOrder.Name = "lblZOrder"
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
        Me.Label1.Name = "Label1"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.PictureBoxTree)
        Me.Panel2.Name = "Panel2"
        '
        'PictureBoxTree
        '
        Me.PictureBoxTree.BackColor = System.Drawing.Color.White
        Me.PictureBoxTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PictureBoxTree.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.PictureBoxTree.FormattingEnabled = True
        resources.ApplyResources(Me.PictureBoxTree, "PictureBoxTree")
        Me.PictureBoxTree.Name = "PictureBoxTree"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "MC_icon_up_22x22_blue.png")
        Me.ImageList1.Images.SetKeyName(1, "MC_icon_up_22x22_blue_hover.png")
        Me.ImageList1.Images.SetKeyName(2, "MC_icon_down_22x22_blue.png")
        Me.ImageList1.Images.SetKeyName(3, "MC_icon_down_22x22_blue_hover.png")
        '
        'UCObjectTree
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Name = "UCObjectTree"
        resources.ApplyResources(Me, "$this")
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageListOeilCadenas As System.Windows.Forms.ImageList
    Friend WithEvents ImageListPlusMoins As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As UCObjectTree.PanelEx
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblZOrder As System.Windows.Forms.Label
    Friend WithEvents butFindNext As System.Windows.Forms.Button
    Friend WithEvents butDown As System.Windows.Forms.Button
    Friend WithEvents butUp As System.Windows.Forms.Button
    Friend WithEvents PictureBoxTree As System.Windows.Forms.ListBox
    Friend WithEvents ImageList1 As ImageList
End Class
