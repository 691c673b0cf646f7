<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContextMenus
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContextMenus))
        Me.ContextMenuDoc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmdDocLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdFollowLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdDocCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdDocCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdDocPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdDocDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SubAddParent = New System.Windows.Forms.ToolStripMenuItem()
        Me.InitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SubAddGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdRemoveGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdRemoveFromGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdGroupSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdToFront = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdToBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SubAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubEnlarge = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdEnlargeTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdEnlargeBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdEnlargeLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdEnlargeRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdRefreshObjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastDocDelimiter = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuTexte = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmdUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdTxtBold = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdTxtItalic = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdTxtUnderline = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdTxtBullet = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdTxtBulletNum = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdTxtLeftJusti = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdTxtCentered = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdTxtRightJusti = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdTxtJustified = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdTxtIndentLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdTxtIndentRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdNextLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdResetText = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuPage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmdPageNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdPageRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdPageCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdPageDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmdPageGoTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageListMenuPage = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuDoc.SuspendLayout()
        Me.ContextMenuTexte.SuspendLayout()
        Me.ContextMenuPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuDoc
        '
        Me.ContextMenuDoc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdDocLink, Me.CmdFollowLink, Me.ToolStripMenuItem1, Me.CmdDocCut, Me.CmdDocCopy, Me.CmdDocPaste, Me.CmdDocDelete, Me.ToolStripMenuItem2, Me.SubAddParent, Me.ToolStripMenuItem3, Me.SubAddGroup, Me.CmdRemoveGroup, Me.CmdRemoveFromGroup, Me.CmdGroupSelectAll, Me.ToolStripMenuItem4, Me.CmdToFront, Me.CmdToBack, Me.ToolStripMenuItem5, Me.SubAlign, Me.SubEnlarge, Me.ToolStripMenuItem6, Me.CmdRefreshObjects, Me.LastDocDelimiter})
        Me.ContextMenuDoc.Name = "ContextMenuDoc"
        Me.ContextMenuDoc.Size = New System.Drawing.Size(190, 398)
        '
        'CmdDocLink
        '
        Me.CmdDocLink.Name = "CmdDocLink"
        Me.CmdDocLink.Size = New System.Drawing.Size(189, 22)
        Me.CmdDocLink.Text = "[Link]"
        '
        'CmdFollowLink
        '
        Me.CmdFollowLink.Name = "CmdFollowLink"
        Me.CmdFollowLink.Size = New System.Drawing.Size(189, 22)
        Me.CmdFollowLink.Text = "[Follow link]"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(186, 6)
        '
        'CmdDocCut
        '
        Me.CmdDocCut.Name = "CmdDocCut"
        Me.CmdDocCut.Size = New System.Drawing.Size(189, 22)
        Me.CmdDocCut.Text = "[Cut]"
        '
        'CmdDocCopy
        '
        Me.CmdDocCopy.Name = "CmdDocCopy"
        Me.CmdDocCopy.Size = New System.Drawing.Size(189, 22)
        Me.CmdDocCopy.Text = "[Copy]"
        '
        'CmdDocPaste
        '
        Me.CmdDocPaste.Name = "CmdDocPaste"
        Me.CmdDocPaste.Size = New System.Drawing.Size(189, 22)
        Me.CmdDocPaste.Text = "[Paste]"
        '
        'CmdDocDelete
        '
        Me.CmdDocDelete.Name = "CmdDocDelete"
        Me.CmdDocDelete.Size = New System.Drawing.Size(189, 22)
        Me.CmdDocDelete.Text = "[Delete]"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(186, 6)
        '
        'SubAddParent
        '
        Me.SubAddParent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InitToolStripMenuItem})
        Me.SubAddParent.Name = "SubAddParent"
        Me.SubAddParent.Size = New System.Drawing.Size(189, 22)
        Me.SubAddParent.Text = "[Add Parent]"
        '
        'InitToolStripMenuItem
        '
        Me.InitToolStripMenuItem.Name = "InitToolStripMenuItem"
        Me.InitToolStripMenuItem.Size = New System.Drawing.Size(99, 22)
        Me.InitToolStripMenuItem.Text = "[Init]"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(186, 6)
        '
        'SubAddGroup
        '
        Me.SubAddGroup.Name = "SubAddGroup"
        Me.SubAddGroup.Size = New System.Drawing.Size(189, 22)
        Me.SubAddGroup.Text = "[Add group]"
        '
        'CmdRemoveGroup
        '
        Me.CmdRemoveGroup.Name = "CmdRemoveGroup"
        Me.CmdRemoveGroup.Size = New System.Drawing.Size(189, 22)
        Me.CmdRemoveGroup.Text = "[Remove group]"
        '
        'CmdRemoveFromGroup
        '
        Me.CmdRemoveFromGroup.Name = "CmdRemoveFromGroup"
        Me.CmdRemoveFromGroup.Size = New System.Drawing.Size(189, 22)
        Me.CmdRemoveFromGroup.Text = "[Remove from group]"
        '
        'CmdGroupSelectAll
        '
        Me.CmdGroupSelectAll.Name = "CmdGroupSelectAll"
        Me.CmdGroupSelectAll.Size = New System.Drawing.Size(189, 22)
        Me.CmdGroupSelectAll.Text = "[Group select all]"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(186, 6)
        '
        'CmdToFront
        '
        Me.CmdToFront.Name = "CmdToFront"
        Me.CmdToFront.Size = New System.Drawing.Size(189, 22)
        Me.CmdToFront.Text = "[To front]"
        '
        'CmdToBack
        '
        Me.CmdToBack.Name = "CmdToBack"
        Me.CmdToBack.Size = New System.Drawing.Size(189, 22)
        Me.CmdToBack.Text = "[To back]"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(186, 6)
        '
        'SubAlign
        '
        Me.SubAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdAlignTop, Me.CmdAlignBottom, Me.CmdAlignLeft, Me.CmdAlignRight})
        Me.SubAlign.Name = "SubAlign"
        Me.SubAlign.Size = New System.Drawing.Size(189, 22)
        Me.SubAlign.Text = "[Align]"
        '
        'CmdAlignTop
        '
        Me.CmdAlignTop.Name = "CmdAlignTop"
        Me.CmdAlignTop.Size = New System.Drawing.Size(122, 22)
        Me.CmdAlignTop.Text = "[Top]"
        '
        'CmdAlignBottom
        '
        Me.CmdAlignBottom.Name = "CmdAlignBottom"
        Me.CmdAlignBottom.Size = New System.Drawing.Size(122, 22)
        Me.CmdAlignBottom.Text = "[Bottom]"
        '
        'CmdAlignLeft
        '
        Me.CmdAlignLeft.Name = "CmdAlignLeft"
        Me.CmdAlignLeft.Size = New System.Drawing.Size(122, 22)
        Me.CmdAlignLeft.Text = "[Left]"
        '
        'CmdAlignRight
        '
        Me.CmdAlignRight.Name = "CmdAlignRight"
        Me.CmdAlignRight.Size = New System.Drawing.Size(122, 22)
        Me.CmdAlignRight.Text = "[Right]"
        '
        'SubEnlarge
        '
        Me.SubEnlarge.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdEnlargeTop, Me.CmdEnlargeBottom, Me.CmdEnlargeLeft, Me.CmdEnlargeRight})
        Me.SubEnlarge.Name = "SubEnlarge"
        Me.SubEnlarge.Size = New System.Drawing.Size(189, 22)
        Me.SubEnlarge.Text = "[Enlarge]"
        '
        'CmdEnlargeTop
        '
        Me.CmdEnlargeTop.Name = "CmdEnlargeTop"
        Me.CmdEnlargeTop.Size = New System.Drawing.Size(122, 22)
        Me.CmdEnlargeTop.Text = "[Top]"
        '
        'CmdEnlargeBottom
        '
        Me.CmdEnlargeBottom.Name = "CmdEnlargeBottom"
        Me.CmdEnlargeBottom.Size = New System.Drawing.Size(122, 22)
        Me.CmdEnlargeBottom.Text = "[Bottom]"
        '
        'CmdEnlargeLeft
        '
        Me.CmdEnlargeLeft.Name = "CmdEnlargeLeft"
        Me.CmdEnlargeLeft.Size = New System.Drawing.Size(122, 22)
        Me.CmdEnlargeLeft.Text = "[Left]"
        '
        'CmdEnlargeRight
        '
        Me.CmdEnlargeRight.Name = "CmdEnlargeRight"
        Me.CmdEnlargeRight.Size = New System.Drawing.Size(122, 22)
        Me.CmdEnlargeRight.Text = "[Right]"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(186, 6)
        '
        'CmdRefreshObjects
        '
        Me.CmdRefreshObjects.Name = "CmdRefreshObjects"
        Me.CmdRefreshObjects.Size = New System.Drawing.Size(189, 22)
        Me.CmdRefreshObjects.Text = "[refresh objects]"
        '
        'LastDocDelimiter
        '
        Me.LastDocDelimiter.Name = "LastDocDelimiter"
        Me.LastDocDelimiter.Size = New System.Drawing.Size(186, 6)
        '
        'ContextMenuTexte
        '
        Me.ContextMenuTexte.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdUndo, Me.ToolStripMenuItem8, Me.CmdTxtBold, Me.CmdTxtItalic, Me.CmdTxtUnderline, Me.ToolStripMenuItem9, Me.CmdTxtBullet, Me.CmdTxtBulletNum, Me.ToolStripMenuItem10, Me.CmdTxtLeftJusti, Me.CmdTxtCentered, Me.CmdTxtRightJusti, Me.CmdTxtJustified, Me.ToolStripMenuItem11, Me.CmdTxtIndentLeft, Me.CmdTxtIndentRight, Me.ToolStripMenuItem12, Me.CmdSelectAll, Me.CmdCut, Me.CmdCopy, Me.CmdPaste, Me.CmdDelete, Me.ToolStripMenuItem13, Me.CmdLink, Me.CmdNextLink, Me.CmdProperties, Me.ToolStripMenuItem14, Me.CmdResetText})
        Me.ContextMenuTexte.Name = "ContextMenuTexte"
        Me.ContextMenuTexte.Size = New System.Drawing.Size(141, 508)
        '
        'CmdUndo
        '
        Me.CmdUndo.Name = "CmdUndo"
        Me.CmdUndo.Size = New System.Drawing.Size(140, 22)
        Me.CmdUndo.Text = "[Undo]"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(137, 6)
        '
        'CmdTxtBold
        '
        Me.CmdTxtBold.Name = "CmdTxtBold"
        Me.CmdTxtBold.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtBold.Text = "[Bold]"
        '
        'CmdTxtItalic
        '
        Me.CmdTxtItalic.Name = "CmdTxtItalic"
        Me.CmdTxtItalic.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtItalic.Text = "[Italic]"
        '
        'CmdTxtUnderline
        '
        Me.CmdTxtUnderline.Name = "CmdTxtUnderline"
        Me.CmdTxtUnderline.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtUnderline.Text = "[Underline]"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(137, 6)
        '
        'CmdTxtBullet
        '
        Me.CmdTxtBullet.Name = "CmdTxtBullet"
        Me.CmdTxtBullet.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtBullet.Text = "[Bullet]"
        '
        'CmdTxtBulletNum
        '
        Me.CmdTxtBulletNum.Name = "CmdTxtBulletNum"
        Me.CmdTxtBulletNum.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtBulletNum.Text = "[Bullet num]"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(137, 6)
        '
        'CmdTxtLeftJusti
        '
        Me.CmdTxtLeftJusti.Name = "CmdTxtLeftJusti"
        Me.CmdTxtLeftJusti.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtLeftJusti.Text = "[Left Just]"
        '
        'CmdTxtCentered
        '
        Me.CmdTxtCentered.Name = "CmdTxtCentered"
        Me.CmdTxtCentered.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtCentered.Text = "[Centered]"
        '
        'CmdTxtRightJusti
        '
        Me.CmdTxtRightJusti.Name = "CmdTxtRightJusti"
        Me.CmdTxtRightJusti.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtRightJusti.Text = "[Right Just]"
        '
        'CmdTxtJustified
        '
        Me.CmdTxtJustified.Name = "CmdTxtJustified"
        Me.CmdTxtJustified.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtJustified.Text = "[Justified]"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(137, 6)
        '
        'CmdTxtIndentLeft
        '
        Me.CmdTxtIndentLeft.Name = "CmdTxtIndentLeft"
        Me.CmdTxtIndentLeft.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtIndentLeft.Text = "[Ident left]]"
        '
        'CmdTxtIndentRight
        '
        Me.CmdTxtIndentRight.Name = "CmdTxtIndentRight"
        Me.CmdTxtIndentRight.Size = New System.Drawing.Size(140, 22)
        Me.CmdTxtIndentRight.Text = "[Ident right]"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(137, 6)
        '
        'CmdSelectAll
        '
        Me.CmdSelectAll.Name = "CmdSelectAll"
        Me.CmdSelectAll.Size = New System.Drawing.Size(140, 22)
        Me.CmdSelectAll.Text = "[Select all]"
        '
        'CmdCut
        '
        Me.CmdCut.Name = "CmdCut"
        Me.CmdCut.Size = New System.Drawing.Size(140, 22)
        Me.CmdCut.Text = "[Cut]"
        '
        'CmdCopy
        '
        Me.CmdCopy.Name = "CmdCopy"
        Me.CmdCopy.Size = New System.Drawing.Size(140, 22)
        Me.CmdCopy.Text = "[Copy]"
        '
        'CmdPaste
        '
        Me.CmdPaste.Name = "CmdPaste"
        Me.CmdPaste.Size = New System.Drawing.Size(140, 22)
        Me.CmdPaste.Text = "[Paste]"
        '
        'CmdDelete
        '
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(140, 22)
        Me.CmdDelete.Text = "[Delete]"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(137, 6)
        '
        'CmdLink
        '
        Me.CmdLink.Name = "CmdLink"
        Me.CmdLink.Size = New System.Drawing.Size(140, 22)
        Me.CmdLink.Text = "[Link]"
        '
        'CmdNextLink
        '
        Me.CmdNextLink.Name = "CmdNextLink"
        Me.CmdNextLink.Size = New System.Drawing.Size(140, 22)
        Me.CmdNextLink.Text = "[Next link]"
        '
        'CmdProperties
        '
        Me.CmdProperties.Name = "CmdProperties"
        Me.CmdProperties.Size = New System.Drawing.Size(140, 22)
        Me.CmdProperties.Text = "[Properties]"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(137, 6)
        '
        'CmdResetText
        '
        Me.CmdResetText.Name = "CmdResetText"
        Me.CmdResetText.Size = New System.Drawing.Size(140, 22)
        Me.CmdResetText.Text = "[Reset]"
        '
        'ImageIcons
        '
        Me.ImageIcons.ImageStream = CType(resources.GetObject("ImageIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageIcons.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageIcons.Images.SetKeyName(0, "")
        Me.ImageIcons.Images.SetKeyName(1, "")
        Me.ImageIcons.Images.SetKeyName(2, "")
        Me.ImageIcons.Images.SetKeyName(3, "")
        Me.ImageIcons.Images.SetKeyName(4, "")
        Me.ImageIcons.Images.SetKeyName(5, "")
        Me.ImageIcons.Images.SetKeyName(6, "")
        Me.ImageIcons.Images.SetKeyName(7, "")
        Me.ImageIcons.Images.SetKeyName(8, "")
        Me.ImageIcons.Images.SetKeyName(9, "")
        Me.ImageIcons.Images.SetKeyName(10, "")
        Me.ImageIcons.Images.SetKeyName(11, "")
        Me.ImageIcons.Images.SetKeyName(12, "")
        Me.ImageIcons.Images.SetKeyName(13, "")
        Me.ImageIcons.Images.SetKeyName(14, "")
        Me.ImageIcons.Images.SetKeyName(15, "")
        Me.ImageIcons.Images.SetKeyName(16, "")
        Me.ImageIcons.Images.SetKeyName(17, "")
        Me.ImageIcons.Images.SetKeyName(18, "")
        Me.ImageIcons.Images.SetKeyName(19, "")
        Me.ImageIcons.Images.SetKeyName(20, "")
        Me.ImageIcons.Images.SetKeyName(21, "")
        Me.ImageIcons.Images.SetKeyName(22, "")
        Me.ImageIcons.Images.SetKeyName(23, "")
        Me.ImageIcons.Images.SetKeyName(24, "")
        Me.ImageIcons.Images.SetKeyName(25, "")
        Me.ImageIcons.Images.SetKeyName(26, "")
        Me.ImageIcons.Images.SetKeyName(27, "")
        Me.ImageIcons.Images.SetKeyName(28, "")
        Me.ImageIcons.Images.SetKeyName(29, "")
        Me.ImageIcons.Images.SetKeyName(30, "")
        Me.ImageIcons.Images.SetKeyName(31, "")
        Me.ImageIcons.Images.SetKeyName(32, "")
        Me.ImageIcons.Images.SetKeyName(33, "")
        Me.ImageIcons.Images.SetKeyName(34, "")
        Me.ImageIcons.Images.SetKeyName(35, "")
        Me.ImageIcons.Images.SetKeyName(36, "")
        Me.ImageIcons.Images.SetKeyName(37, "")
        Me.ImageIcons.Images.SetKeyName(38, "")
        Me.ImageIcons.Images.SetKeyName(39, "")
        Me.ImageIcons.Images.SetKeyName(40, "")
        Me.ImageIcons.Images.SetKeyName(41, "")
        Me.ImageIcons.Images.SetKeyName(42, "")
        Me.ImageIcons.Images.SetKeyName(43, "")
        Me.ImageIcons.Images.SetKeyName(44, "")
        Me.ImageIcons.Images.SetKeyName(45, "")
        Me.ImageIcons.Images.SetKeyName(46, "")
        Me.ImageIcons.Images.SetKeyName(47, "")
        '
        'ContextMenuPage
        '
        Me.ContextMenuPage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdPageNew, Me.ToolStripMenuItem15, Me.CmdPageRename, Me.CmdPageCopy, Me.CmdPageDelete, Me.ToolStripMenuItem7, Me.CmdPageGoTo})
        Me.ContextMenuPage.Name = "ContextMenuPage"
        Me.ContextMenuPage.Size = New System.Drawing.Size(181, 148)
        '
        'CmdPageNew
        '
        Me.CmdPageNew.Name = "CmdPageNew"
        Me.CmdPageNew.Size = New System.Drawing.Size(180, 22)
        Me.CmdPageNew.Text = "[New Page]"
        '
        'CmdPageRename
        '
        Me.CmdPageRename.Name = "CmdPageRename"
        Me.CmdPageRename.Size = New System.Drawing.Size(180, 22)
        Me.CmdPageRename.Text = "[Rename]"
        '
        'CmdPageCopy
        '
        Me.CmdPageCopy.Name = "CmdPageCopy"
        Me.CmdPageCopy.Size = New System.Drawing.Size(180, 22)
        Me.CmdPageCopy.Text = "[Copy]"
        '
        'CmdPageDelete
        '
        Me.CmdPageDelete.Name = "CmdPageDelete"
        Me.CmdPageDelete.Size = New System.Drawing.Size(180, 22)
        Me.CmdPageDelete.Text = "[Delete]"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(177, 6)
        '
        'CmdPageGoTo
        '
        Me.CmdPageGoTo.Name = "CmdPageGoTo"
        Me.CmdPageGoTo.Size = New System.Drawing.Size(180, 22)
        Me.CmdPageGoTo.Text = "[Go To]"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(177, 6)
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
        'ContextMenus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "ContextMenus"
        Me.Size = New System.Drawing.Size(580, 219)
        Me.ContextMenuDoc.ResumeLayout(False)
        Me.ContextMenuTexte.ResumeLayout(False)
        Me.ContextMenuPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmdDocLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdUndo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ContextMenuDoc As System.Windows.Forms.ContextMenuStrip
    Public WithEvents ContextMenuTexte As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImageIcons As System.Windows.Forms.ImageList
    Friend WithEvents CmdFollowLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdDocCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdDocCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdDocPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdDocDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SubAddParent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SubAddGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdRemoveGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdRemoveFromGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdGroupSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdToFront As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdToBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SubAlign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdAlignTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdAlignBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdAlignLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdAlignRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubEnlarge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdEnlargeTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdEnlargeBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdEnlargeLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdEnlargeRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdRefreshObjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastDocDelimiter As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdTxtBold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdTxtItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdTxtUnderline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdTxtBullet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdTxtBulletNum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdTxtLeftJusti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdTxtCentered As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdTxtRightJusti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdTxtJustified As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdTxtIndentLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdTxtIndentRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdNextLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdResetText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdPageNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdPageRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdPageCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdPageDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdPageGoTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ContextMenuPage As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImageListMenuPage As System.Windows.Forms.ImageList
End Class
