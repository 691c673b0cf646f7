' Builds and drives the editor's context menus: the constructor sets item icons and records how
' many items the document menu has at design time, and the other members rebuild submenus and
' enable items from the kernel's object list and selection. PopulateGroupMenu and
' PopulateParentMenu clear and refill their dropdowns, storing each generated item's CLMObject in
' its Tag so a click handler can read the target back. AdjustEnabled and its helpers decide which
' commands are usable from the selection count, the group count and the caller's flags. Most click
' handlers forward to the document form or the application form, while group and per-object select
' commands work on the kernel directly.
Imports LMWebCreatorProApp11
Imports LMWebCreatorKernel11
Imports LMWebCreatorNewProperty11

Public Class ContextMenus

    ''' <summary>
    ''' Target of most forwarded menu commands and of the group-selection checks used when enabling
    ''' items.
    ''' </summary>
    Private m_formDocument As FormDocument 'if not document, should be nothing!!!!!!
    Private m_ResManString As System.Resources.ResourceManager
    ''' <summary>
    ''' Play panel whose client coordinates are used to hit-test objects under the mouse when the
    ''' document menu opens.
    ''' </summary>
    Private m_panelPlay As Panel
    ''' <summary>
    ''' Kernel wrapper queried for the object list, the selection and undo state, and used to change
    ''' the selection and groups.
    ''' </summary>
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    ''' <summary>
    ''' Number of document menu items present before any per-object entries are appended;
    ''' ContextMenuDoc_Opened trims the menu back to this count on each opening.
    ''' </summary>
    Private m_mnucount As Int32 = 0
#Region "Init"
    ''' <summary>
    ''' InitializeComponent must run first because the items it creates get their icons just after.
    ''' Icon indices are positions in ImageIcons, and matching main and document items share an
    ''' index, for example 4 for both cut commands. The item count is saved after
    ''' InitializeComponent and before any per-object entries exist, so it marks the design-time
    ''' items.
    ''' </summary>
    Public Sub New(ByVal formDocument As LMWebCreatorKernelRes11.FormDocument, ByVal panelPlay As Panel, ByVal kernel As LMHypKernelWrp11.CLMKernel)

        Call InitializeComponent()
        m_formDocument = formDocument
        m_panelPlay = panelPlay
        m_kernel = kernel
        m_ResManString = AppCtx.ResManString
        CmdUndo.Image = ImageIcons.Images.Item(3)
        CmdTxtBold.Image = ImageIcons.Images.Item(37)
        CmdTxtItalic.Image = ImageIcons.Images.Item(38)
        CmdTxtUnderline.Image = ImageIcons.Images.Item(39)
        CmdTxtBullet.Image = ImageIcons.Images.Item(40)
        CmdTxtBulletNum.Image = ImageIcons.Images.Item(41)
        CmdTxtLeftJusti.Image = ImageIcons.Images.Item(42)
        CmdTxtCentered.Image = ImageIcons.Images.Item(43)
        CmdTxtRightJusti.Image = ImageIcons.Images.Item(44)
        CmdTxtJustified.Image = ImageIcons.Images.Item(45)
        CmdTxtIndentLeft.Image = ImageIcons.Images.Item(46)
        CmdTxtIndentRight.Image = ImageIcons.Images.Item(47)
        CmdCut.Image = ImageIcons.Images.Item(4)
        CmdCopy.Image = ImageIcons.Images.Item(5)
        CmdPaste.Image = ImageIcons.Images.Item(6)
        CmdDelete.Image = ImageIcons.Images.Item(7)
        CmdLink.Image = ImageIcons.Images.Item(8)
        CmdProperties.Image = ImageIcons.Images.Item(2)
        CmdDocLink.Image = ImageIcons.Images.Item(8)
        CmdDocCut.Image = ImageIcons.Images.Item(4)
        CmdDocCopy.Image = ImageIcons.Images.Item(5)
        CmdDocPaste.Image = ImageIcons.Images.Item(6)
        CmdDocDelete.Image = ImageIcons.Images.Item(7)
        SubAddGroup.Image = ImageIcons.Images.Item(27)
        CmdRemoveGroup.Image = ImageIcons.Images.Item(28)
        CmdRefreshObjects.Image = ImageIcons.Images.Item(10)
        'save the number of menu item
        m_mnucount = ContextMenuDoc.Items.Count

        ' page menu
        CmdPageNew.Image = ImageListMenuPage.Images(0)
        CmdPageCopy.Image = ImageListMenuPage.Images(1)
        CmdPageDelete.Image = ImageListMenuPage.Images(2)
        CmdPageGoTo.Image = ImageListMenuPage.Images(3)
        CmdPageRename.Image = ImageListMenuPage.Images(4)
        'text
        CmdResetText.Text = KernelCtx.FormApp.ribTextStripEncoding.Text
    End Sub
#End Region
#Region "Populate"
    ''' <summary>
    ''' Rebuilds the add-to-group dropdown: every current entry is unhooked and removed, then a
    ''' fixed new-group entry is added, followed by one entry per group object in the kernel's list.
    ''' Group entries carry the group CLMObject in Tag for the application form's AddGroup_Click.
    ''' </summary>
    Public Sub PopulateGroupMenu()
        Dim i As Int32
        Dim mn As ToolStripMenuItem
        Dim arrObject As Object = Nothing
        Dim obj As LMHypKernelWrp11.CLMObject
        Dim item As ToolStripItem

        'remove all group menu first

        Dim nitems As Int32 = SubAddGroup.DropDownItems.Count
        ' The count is read once before the loop and index 0 is removed each pass, so the loop
        ' runs once per original item; the handler to detach is chosen by comparing the item text
        ' with the localized new-group string.
        For i = 1 To nitems
            item = SubAddGroup.DropDownItems.Item(0)
            If item.Text = m_ResManString.GetString("RES_NEWGROUP") Then
                RemoveHandler item.Click, AddressOf CmdNewGroup_Click
            Else
                RemoveHandler item.Click, AddressOf KernelCtx.FormApp.AddGroup_Click
            End If
            SubAddGroup.DropDownItems.RemoveAt(0)
        Next

        ' The new-group entry is added before the kernel is queried, so it is present even when
        ' the kernel reports no objects.
        mn = New ToolStripMenuItem
        mn.Text = m_ResManString.GetString("RES_NEWGROUP")
        SubAddGroup.DropDownItems.Add(mn)
        AddHandler mn.Click, AddressOf CmdNewGroup_Click

        'then if group exist, add menu to add to it!
        m_kernel.GetListObjectName(arrObject)
        ' A Nothing array means the kernel returned no object names; among the returned objects,
        ' only those flagged as groups become entries.
        If Not (arrObject Is Nothing) Then
            Dim arr() As String = arrObject
            For i = 0 To UBound(arr)
                m_kernel.GetObjectFromName(arr(i), obj)
                If obj.isGroup Then
                    Dim mn2 As ToolStripMenuItem = New ToolStripMenuItem
                    mn2.Text = obj.objectname
                    'menu tag
                    mn2.Tag = obj
                    SubAddGroup.DropDownItems.Add(mn2)
                    'add menu
                    If obj.IsLock Then
                        ' A locked group stays listed but disabled, and since no handler is
                        ' attached it cannot receive objects.
                        mn2.Enabled = False
                    Else
                        AddHandler mn2.Click, AddressOf KernelCtx.FormApp.AddGroup_Click
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilt on each opening of the add-parent dropdown: existing entries are unhooked and
    ''' removed, a create-new-panel entry is added first, then one entry per candidate from
    ''' PopulateParentList, each tagged with its CLMObject and wired to the application form's
    ''' AddParent_Click. Any exception ends the rebuild silently, leaving whatever entries were
    ''' added so far.
    ''' </summary>
    Public Sub PopulateParentMenu()

        Dim i As Int32
        Dim mn As ToolStripMenuItem
        Dim obj As LMHypKernelWrp11.CLMObject
        Dim item As ToolStripItem
        'remove all  menu first
        Try

            ' The upper bound is evaluated once at loop start, so removing index 0 each pass
            ' empties the dropdown even though its count shrinks.
            For i = 0 To SubAddParent.DropDownItems.Count - 1
                item = SubAddParent.DropDownItems(0)
                If item.Text = m_ResManString.GetString("RES_ADD_NEW_PANEL") Then
                    RemoveHandler item.Click, AddressOf CmdAddCreatePanel_Click
                Else
                    RemoveHandler item.Click, AddressOf KernelCtx.FormApp.AddParent_Click
                End If

                SubAddParent.DropDownItems.RemoveAt(0)
            Next

            'create panel menu
            mn = New ToolStripMenuItem
            mn.Text = m_ResManString.GetString("RES_ADD_NEW_PANEL")
            SubAddParent.DropDownItems.Add(mn)
            AddHandler mn.Click, AddressOf CmdAddCreatePanel_Click

            For Each obj In PopulateParentList()

                mn = New ToolStripMenuItem
                mn.Text = obj.objectname
                'menu tag
                mn.Tag = obj
                SubAddParent.DropDownItems.Add(mn)
                'add menu
                AddHandler mn.Click, AddressOf KernelCtx.FormApp.AddParent_Click

            Next

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Reads the object from the Tag of the clicked item, which PopulateParentMenu sets to a parent
    ''' candidate, and asks the application form to place the current selection under it. The sender
    ''' must be a ToolStripMenuItem or the CType fails.
    ''' </summary>
    Public Sub AddParent_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim childobj As LMHypKernelWrp11.CLMObject
        'call here!
        Dim mnContext As ToolStripMenuItem
        mnContext = CType(sender, ToolStripMenuItem)
        childobj = mnContext.Tag
        KernelCtx.FormApp.AddSelectionToParent(childobj)

    End Sub
    ''' <summary>
    ''' Moves the selection into a newly created panel through the document form; wired to the first
    ''' entry of the add-parent dropdown.
    ''' </summary>
    Public Sub CmdAddCreatePanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        m_formDocument.AddObjectsInNewPanel()
    End Sub

    ''' <summary>
    ''' Returns the objects that may receive the current selection as children. Selected objects
    ''' other than pages are collected with all their descendants into an exclusion list, so no
    ''' object is offered as a parent of itself or of anything beneath it. Example: with A selected
    ''' and A containing B, both A and B are excluded, while an unselected panel C that can be
    ''' parent is kept. Returns an empty list when the kernel has no objects.
    ''' </summary>
    Private Function PopulateParentList() As ArrayList

        Dim arrThisSel As String() = Nothing
        Dim arrPossible As New ArrayList
        Dim i As Int32
        Dim obj As LMHypKernelWrp11.CLMObject
        Dim arrUnpossible As ArrayList
        m_kernel.GetListObjectName(arrThisSel)
        If arrThisSel Is Nothing Then Return arrPossible

        arrUnpossible = New ArrayList
        ' first populate the array of level objects
        Dim parentObj As LMHypKernelWrp11.CLMObject
        For i = 0 To UBound(arrThisSel)
            m_kernel.GetObjectFromName(arrThisSel(i), parentObj)
            ' Only selected objects whose dll name is not exactly "LMPAGE.dll" seed the exclusion
            ' list.
            If (parentObj.IsSelected) And (parentObj.dllname <> "LMPAGE.dll") Then
                AddChildrenNameToListRecursively(arrThisSel(i), arrUnpossible)
            End If
        Next

        'init with all objects
        For i = 0 To UBound(arrThisSel)
            m_kernel.GetObjectFromName(arrThisSel(i), obj)
            ' A locked object is rejected unless its dll name is exactly "LMCanvas.DLL", so a
            ' locked canvas can still be offered as a parent.
            If obj.IsCanBeParent AndAlso Not arrUnpossible.Contains(arrThisSel(i)) AndAlso Not (obj.IsLock And obj.dllname <> "LMCanvas.DLL") Then
                ' add in the toolbar only if it can be made parent
                ' and not the objects to makeparent
                ' and it is not lock
                ' and : exclude lock objects EXCEPT canvas (special object)
                arrPossible.Add(obj)
            End If
        Next
        Return arrPossible

    End Function
    ''' <summary>
    ''' Depth-first walk adding objName and every descendant name to list; a name already present
    ''' stops the walk there, which prevents repeats and endless recursion if children loop back.
    ''' The result is only the filled list; the function returns Nothing on every path.
    ''' </summary>
    Private Function AddChildrenNameToListRecursively(ByRef objName As String, ByRef list As ArrayList)
        If list.Contains(objName) Then Return Nothing
        list.Add(objName)
        Dim obj As LMHypKernelWrp11.CLMObject
        m_kernel.GetObjectFromName(objName, obj)
        Dim arrChildrenName() As String
        obj.GetChildsName(arrChildrenName)
        For Each name As String In arrChildrenName
            AddChildrenNameToListRecursively(name, list)
        Next
        Return Nothing
    End Function
#End Region
#Region "Reflect state"
    ''' <summary>
    ''' Toggles the reset-text item, whose caption the constructor copies from the ribbon's
    ''' strip-encoding button.
    ''' </summary>
    Public Sub SetResetEnabled(ByVal need As Boolean)
        CmdResetText.Enabled = need
    End Sub
    ''' <summary>
    ''' Keeps the main and document paste items in step; AdjustEnabled recomputes both from the
    ''' clipboard.
    ''' </summary>
    Public Sub SetPasteEnabled(ByVal enabled As Boolean)
        CmdPaste.Enabled = enabled
        CmdDocPaste.Enabled = enabled
    End Sub


    ''' <summary>
    ''' Recomputes the enabled state of the commands from the kernel selection count and the
    ''' caller's flags: a non-zero ngroup blocks cut, copy, ordering, align, enlarge and link;
    ''' flagedit gates undo, select all, paste, link and properties; flagpage blocks cut, copy,
    ''' delete and ordering. The document copies take the values of their main items, so those lines
    ''' must stay after the main items are set. Example: two plain objects selected with ngroup 0
    ''' enables align and enlarge; one selected object disables them.
    ''' </summary>
    Public Sub AdjustEnabled(ByVal ngroup As Int32, ByVal flagedit As Boolean, ByVal flagpage As Boolean, ByVal flaglink As Boolean, ByVal regenEnabled As Boolean)

        ' first adjust selected elements tools
        If m_kernel.GetNSelect() = 0 Then
            EnableSelectedElementsTools(False, flagpage, ngroup)
        Else
            EnableSelectedElementsTools(True, flagpage, ngroup)
        End If

        ' Align and enlarge act across several objects, so they need at least two selected and no
        ' groups counted.
        If m_kernel.GetNSelect() < 2 Then
            SubAlign.Enabled = False
            SubEnlarge.Enabled = False
        Else
            SubAlign.Enabled = (ngroup = 0)
            SubEnlarge.Enabled = (ngroup = 0)
        End If
        ' Undo needs both the kernel reporting undo available with the value 1 and editing
        ' allowed.
        If m_kernel.IsUndoEnable = 1 Then
            CmdUndo.Enabled = flagedit
        Else
            CmdUndo.Enabled = False
        End If

        CmdSelectAll.Enabled = flagedit

        ' Paste is enabled only when the clipboard holds data in the application's own clipboard
        ' format and editing is allowed.
        CmdPaste.Enabled = VBHelpers.GetClipboardPasteInfo(KernelCtx.FormApp.m_clipboardFormatID) And flagedit

        CmdLink.Enabled = flaglink And flagedit And (ngroup = 0)
        CmdProperties.Enabled = (m_kernel.GetNSelect() >= 1) And flagedit

        CmdDocCopy.Enabled = CmdCopy.Enabled
        CmdDocCut.Enabled = CmdCut.Enabled
        CmdDocDelete.Enabled = CmdDelete.Enabled
        CmdDocLink.Enabled = CmdLink.Enabled
        CmdDocPaste.Enabled = CmdPaste.Enabled
        CmdRefreshObjects.Enabled = regenEnabled

        Dim obj As LMHypKernelWrp11.CLMObject
        ' Follow-link is enabled only for a single selection whose first branch links to a page
        ' file; the extension test goes through ToUpper, so "intro.pag" matches. If the name is
        ' empty or the object or branch is missing, it keeps the False set just below.
        If m_kernel.GetNSelect() = 1 Then
            CmdFollowLink.Enabled = False
            Dim list() As String
            m_kernel.GetListNameSelect(list)

            If list(0) <> "" Then
                m_kernel.GetObjectFromName(list(0), obj)
                If Not obj Is Nothing Then
                    If obj.SupportLink Then
                        Dim b As LMHypKernelWrp11.CLMBranch
                        obj.GetBranch(0, b)
                        If Not b Is Nothing Then
                            If b.LinkTo.ToUpper.EndsWith(".PAG") Then
                                CmdFollowLink.Enabled = True
                            Else
                                CmdFollowLink.Enabled = False
                            End If
                        End If
                    End If
                End If
            End If
        Else
            CmdFollowLink.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' state is True when something is selected. Cut, copy and ordering also require no page and no
    ''' groups, delete only requires no page, and the group items ask the document form whether a
    ''' group or a grouped object is selected. The add-to-group submenu ignores state and uses
    ''' AddGroupEnabled, which checks the selection itself.
    ''' </summary>
    Private Sub EnableSelectedElementsTools(ByVal state As Boolean, ByVal flagpage As Boolean, ByVal ngroup As Int32)
        ' enable-disable all main program interface buttons
        CmdCut.Enabled = state And Not flagpage And (ngroup = 0)

        CmdCopy.Enabled = state And Not flagpage And (ngroup = 0)

        CmdDelete.Enabled = state And Not flagpage

        SubAddGroup.Enabled = AddGroupEnabled()
        CmdRemoveGroup.Enabled = state And m_formDocument.GroupSelected()
        CmdRemoveFromGroup.Enabled = state And m_formDocument.GroupedObjectSelected()
        CmdGroupSelectAll.Enabled = state And m_formDocument.GroupSelected()
        CmdToFront.Enabled = state And Not flagpage And (ngroup = 0)
        CmdToBack.Enabled = state And Not flagpage And (ngroup = 0)
    End Sub
    ''' <summary>
    ''' True when at least one selected object is not a group and its name differs from the first
    ''' name in the kernel's full object list; False when nothing is selected or either list is
    ''' missing. Example: with selection [G1, T1], G1 a group and T1 a plain object not first in the
    ''' object list, the loop returns True at T1. The same array variable holds both kernel lists,
    ''' so the first name is saved before the second call overwrites it.
    ''' </summary>
    Private Function AddGroupEnabled() As Boolean
        Dim arrAll() As Object = Nothing
        Dim i As Int32

        If m_kernel.GetNSelect() = 0 Then
            Return False
        End If
        m_kernel.GetListObjectName(arrAll)
        If arrAll Is Nothing Then
            Return False
        End If
        Dim groupname As String = arrAll(0)

        m_kernel.GetListNameSelect(arrAll)
        If arrAll Is Nothing Then
            Return False
        End If
        Dim obj As LMHypKernelWrp11.CLMObject
        For i = 0 To UBound(arrAll)
            m_kernel.GetObjectFromName(arrAll(i), obj)
            If obj IsNot Nothing AndAlso Not obj.isGroup AndAlso obj.objectname <> groupname Then Return True
        Next
        Return False

    End Function
#End Region
#Region "Localize"
    ''' <summary>
    ''' Sets each fixed item's caption and tooltip from the resource manager; main and document
    ''' copies of a command share one resource key, and the align and enlarge side items reuse the
    ''' same top, bottom, left and right strings.
    ''' </summary>
    Public Sub LocalizeMenus()

        ' First the main menus
        LocalizeMenuItem(CmdUndo, m_ResManString.GetString("RES_MENU_EDIT_UNDO"))
        LocalizeMenuItem(CmdTxtBold, m_ResManString.GetString("RES_MENU_TEXT_BOLD"))
        LocalizeMenuItem(CmdTxtItalic, m_ResManString.GetString("RES_MENU_TEXT_ITALIC"))
        LocalizeMenuItem(CmdTxtUnderline, m_ResManString.GetString("RES_MENU_TEXT_UNDERLINE"))
        LocalizeMenuItem(CmdTxtBullet, m_ResManString.GetString("RES_MENU_TEXT_BULLET"))
        LocalizeMenuItem(CmdTxtBulletNum, m_ResManString.GetString("RES_MENU_TEXT_BULLETNUM"))
        LocalizeMenuItem(CmdTxtLeftJusti, m_ResManString.GetString("RES_MENU_TEXT_LALIGN"))
        LocalizeMenuItem(CmdTxtCentered, m_ResManString.GetString("RES_MENU_TEXT_CALIGN"))
        LocalizeMenuItem(CmdTxtRightJusti, m_ResManString.GetString("RES_MENU_TEXT_RALIGN"))
        LocalizeMenuItem(CmdTxtJustified, m_ResManString.GetString("RES_MENU_TEXT_JALIGN"))
        LocalizeMenuItem(CmdTxtIndentLeft, m_ResManString.GetString("RES_MENU_TEXT_INDENTLEFT"))
        LocalizeMenuItem(CmdTxtIndentRight, m_ResManString.GetString("RES_MENU_TEXT_INDENTRIGHT"))
        LocalizeMenuItem(CmdSelectAll, m_ResManString.GetString("RES_MENU_EDIT_SELECTALL"))
        LocalizeMenuItem(CmdCut, m_ResManString.GetString("RES_MENU_EDIT_CUT"))
        LocalizeMenuItem(CmdCopy, m_ResManString.GetString("RES_MENU_EDIT_COPY"))
        LocalizeMenuItem(CmdPaste, m_ResManString.GetString("RES_MENU_EDIT_PASTE"))
        LocalizeMenuItem(CmdDelete, m_ResManString.GetString("RES_MENU_EDIT_DELETE"))
        LocalizeMenuItem(CmdLink, m_ResManString.GetString("RES_MENU_EDIT_LINK"))
        LocalizeMenuItem(CmdNextLink, m_ResManString.GetString("RES_TXT_NEXTLINK"))
        LocalizeMenuItem(CmdProperties, m_ResManString.GetString("RES_MENU_EDIT_PROPERTIES"))

        LocalizeMenuItem(CmdDocLink, m_ResManString.GetString("RES_MENU_EDIT_LINK"))
        LocalizeMenuItem(CmdFollowLink, m_ResManString.GetString("RES_FOLLOW_LINK"))
        LocalizeMenuItem(CmdDocCut, m_ResManString.GetString("RES_MENU_EDIT_CUT"))
        LocalizeMenuItem(CmdDocCopy, m_ResManString.GetString("RES_MENU_EDIT_COPY"))
        LocalizeMenuItem(CmdDocPaste, m_ResManString.GetString("RES_MENU_EDIT_PASTE"))
        LocalizeMenuItem(CmdDocDelete, m_ResManString.GetString("RES_MENU_EDIT_DELETE"))
        LocalizeMenuItem(SubAddParent, m_ResManString.GetString("RES_ADD_PARENT"))
        LocalizeMenuItem(SubAddGroup, m_ResManString.GetString("RES_MENU_ADD_TO_GROUP"))
        LocalizeMenuItem(CmdRemoveGroup, m_ResManString.GetString("RES_MENU_REMOVE_GROUP"))
        LocalizeMenuItem(CmdRemoveFromGroup, m_ResManString.GetString("RES_MENU_REMOVE_FROM_GROUP"))
        LocalizeMenuItem(CmdGroupSelectAll, m_ResManString.GetString("RES_MENU_GROUP_SELECT_ALL"))
        LocalizeMenuItem(CmdToFront, m_ResManString.GetString("RES_MENU_FORMAT_TOFRONT"))
        LocalizeMenuItem(CmdToBack, m_ResManString.GetString("RES_MENU_FORMAT_TOBACK"))
        LocalizeMenuItem(SubAlign, m_ResManString.GetString("RES_MENU_FORMAT_ALIGN"))
        LocalizeMenuItem(CmdAlignTop, m_ResManString.GetString("RES_MENU_FORMAT_TOP"))
        LocalizeMenuItem(CmdAlignBottom, m_ResManString.GetString("RES_MENU_FORMAT_BOTTOM"))
        LocalizeMenuItem(CmdAlignLeft, m_ResManString.GetString("RES_MENU_FORMAT_LEFT"))
        LocalizeMenuItem(CmdAlignRight, m_ResManString.GetString("RES_MENU_FORMAT_RIGHT"))
        LocalizeMenuItem(SubEnlarge, m_ResManString.GetString("RES_MENU_FORMAT_ENLARGE"))
        LocalizeMenuItem(CmdEnlargeTop, m_ResManString.GetString("RES_MENU_FORMAT_TOP"))
        LocalizeMenuItem(CmdEnlargeBottom, m_ResManString.GetString("RES_MENU_FORMAT_BOTTOM"))
        LocalizeMenuItem(CmdEnlargeLeft, m_ResManString.GetString("RES_MENU_FORMAT_LEFT"))
        LocalizeMenuItem(CmdEnlargeRight, m_ResManString.GetString("RES_MENU_FORMAT_RIGHT"))
        LocalizeMenuItem(CmdRefreshObjects, m_ResManString.GetString("RES_REFRESH_OBJECTS"))


        LocalizeMenuItem(CmdPageNew, m_ResManString.GetString("RES_MENU_PAGES_NEW"))
        LocalizeMenuItem(CmdPageRename, m_ResManString.GetString("RES_MENU_PAGES_RENAME"))
        LocalizeMenuItem(CmdPageCopy, m_ResManString.GetString("RES_MENU_PAGES_DUPLICATE"))
        LocalizeMenuItem(CmdPageDelete, m_ResManString.GetString("RES_MENU_PAGES_DELETE"))
        LocalizeMenuItem(CmdPageGoTo, m_ResManString.GetString("RES_MENU_PAGES_GOTO"))


    End Sub

    ''' <summary>
    ''' Sets the caption and rebuilds the tooltip from the caption without ampersands, keeping any
    ''' parenthesised shortcut suffix the old tooltip ended with. Example: old tooltip "Copy
    ''' (Ctrl+C)" and new text "&amp;Copier" give shcut "(Ctrl+C)" and tooltip "Copier (Ctrl+C)".
    ''' Calling it again keeps the suffix, since the rebuilt tooltip still ends with it.
    ''' </summary>
    Private Sub LocalizeMenuItem(ByRef cl As ToolStripMenuItem, ByVal text As String)

        Dim shcut As String
        Dim shname As String
        Dim i As Int32


        cl.Text = text

        shcut = ""
        ' get the text string
        'first: get shortcut info from tooltiptext


        'If below is true, there is shortcut info in ToolTipText at the end of it
        If (cl.ToolTipText <> "") Then
            ' Mid starting at the string length returns the last character, so a suffix is taken
            ' only when the tooltip ends with ")"; InStrRev finds the last "(" and everything from
            ' there to the end becomes shcut.
            If Mid(cl.ToolTipText, Len(cl.ToolTipText)) = ")" Then
                i = InStrRev(cl.ToolTipText, "(")
                shcut = Mid(cl.ToolTipText, i)
            End If
        End If

        ' Ampersands mark access keys in menu captions, so they are removed before the text is
        ' used as a tooltip.
        shname = Replace(text, "&", "")
        cl.ToolTipText = shname


        ' Then add, if necessary, the shortcut info
        If Len(shcut) > 0 Then
            Dim cl2 As ToolStripMenuItem = cl
            cl2.ToolTipText &= " " & shcut

        End If
    End Sub

#End Region
#Region "MenuItems Event"
    ''' <summary>
    ''' The handlers from here to CmdFollowLink_Click forward to the document form or to the
    ''' application form's ribbon handlers, passing the menu item as sender where they pass
    ''' arguments; several handle both the main and the document copy of a command.
    ''' </summary>
    Public Sub MenuItemUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdUndo.Click
        m_formDocument.MenuItemUndo_Click(sender, e)
    End Sub
    Public Sub CmdTxtBold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtBold.Click
        KernelCtx.FormApp.ribTextBold_PressedChanged(sender, e)
    End Sub
    Public Sub CmdTxtItalic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtItalic.Click
        KernelCtx.FormApp.ribTextItalic_PressedChanged(sender, e)
    End Sub
    Public Sub CmdTxtUnderline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtUnderline.Click
        KernelCtx.FormApp.ribTextUnderline_PressedChanged(sender, e)
    End Sub
    Public Sub CmdTxtBullet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtBullet.Click
        KernelCtx.FormApp.ribTextBullet_Click(sender, e)
    End Sub
    Public Sub CmdTxtBulletNum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtBulletNum.Click
        KernelCtx.FormApp.ribTextNumbered_Click(sender, e)
    End Sub
    Public Sub CmdTxtLeftJusti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtLeftJusti.Click
        KernelCtx.FormApp.ribTextAlignLeft_PressedChanged(sender, e)
    End Sub
    Public Sub CmdTxtCentered_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtCentered.Click
        KernelCtx.FormApp.ribTextAlignCenter_PressedChanged(sender, e)
    End Sub
    Public Sub CmdTxtRightJusti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtRightJusti.Click
        KernelCtx.FormApp.ribTextAlignRight_PressedChanged(sender, e)
    End Sub
    Public Sub CmdTxtJustified_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtJustified.Click
        KernelCtx.FormApp.ribTextAlignJustify_PressedChanged(sender, e)
    End Sub
    Public Sub CmdTxtIndentLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtIndentLeft.Click
        KernelCtx.FormApp.ribTextIndentLeft_Click(sender, e)
    End Sub
    Public Sub CmdTxtIndentRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTxtIndentRight.Click
        KernelCtx.FormApp.ribTextIndentRight_Click(sender, e)
    End Sub

    Public Sub MenuItemSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSelectAll.Click
        m_formDocument.MenuItemSelectAll_Click(sender, e)
    End Sub

    Public Sub MenuItemCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDocCut.Click, CmdCut.Click
        m_formDocument.MenuItemCut_Click(sender, e)

    End Sub

    Public Sub MenuItemCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDocCopy.Click, CmdCopy.Click

        m_formDocument.MenuItemCopy_Click(sender, e)

    End Sub

    Public Sub MenuItemPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDocPaste.Click, CmdPaste.Click
        m_formDocument.MenuItemPaste_Click(sender, e)
    End Sub

    Public Sub MenuItemDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDocDelete.Click, CmdDelete.Click
        m_formDocument.MenuItemDelete_Click(sender, e)
    End Sub

    Public Sub MenuItemLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDocLink.Click, CmdLink.Click
        m_formDocument.MenuItemLink_Click(sender, e)
    End Sub

    Public Sub CmdNextLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNextLink.Click
        m_formDocument.CmdNextLink_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Opens the page properties through the document form, whatever objects are selected.
    ''' </summary>
    Public Sub MenuItemProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdProperties.Click
        m_formDocument.ShowPageProperties()
    End Sub
    Private Sub CmdResetText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdResetText.Click
        KernelCtx.FormApp.ribTextStripEncoding_Click(sender, e)
    End Sub


    Public Sub CmdFollowLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFollowLink.Click
        m_formDocument.CmdFollowLink_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Deletes every selected group object and removes it from the object tree, between the
    ''' kernel's undo begin and end marks; selected objects that are not groups are skipped. Returns
    ''' before any undo mark when nothing is selected or the selection list is missing.
    ''' </summary>
    Public Sub CmdRemoveGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdRemoveGroup.Click
        If m_kernel.GetNSelect() = 0 Then
            Return
        End If
        Dim i As Int32
        Dim arrSel() As Object
        Dim obj As LMHypKernelWrp11.CLMObject

        m_kernel.GetListNameSelect(arrSel)
        If arrSel Is Nothing Then
            Return
        End If

        m_kernel.UndoPropertyMarkBegin(False)

        For i = 0 To UBound(arrSel)
            m_kernel.GetObjectFromName(arrSel(i), obj)
            If obj IsNot Nothing AndAlso obj.isGroup Then
                m_kernel.DeleteOneSelectObjets(obj.objectname)
                KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.RemoveObject(obj.objectname)
            End If
        Next
        m_kernel.UndoPropertyMarkEnd(False)

    End Sub
    ''' <summary>
    ''' Removes each selected object from the group named by its groupName and from the tree;
    ''' objects without a group, or whose group is missing or locked, are skipped. Past the early
    ''' returns, the undo begin and end marks always surround the loop.
    ''' </summary>
    Public Sub CmdRemoveFromGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdRemoveFromGroup.Click

        If m_kernel.GetNSelect() = 0 Then
            Return
        End If
        Dim i As Int32
        Dim arrSel() As Object
        Dim obj As LMHypKernelWrp11.CLMObject
        Dim gr As LMHypKernelWrp11.CLMObject

        m_kernel.GetListNameSelect(arrSel)
        If arrSel Is Nothing Then
            Return
        End If


        m_kernel.UndoPropertyMarkBegin(False)

        For i = 0 To UBound(arrSel)
            m_kernel.GetObjectFromName(arrSel(i), obj)
            If obj IsNot Nothing AndAlso obj.groupName <> "" Then
                m_kernel.GetObjectFromName(obj.groupName, gr)
                If gr IsNot Nothing AndAlso Not gr.IsLock Then
                    gr.GroupRemoveObject(obj.objectname)
                    KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.RemoveObject(obj.objectname)
                End If
            End If
        Next

        m_kernel.UndoPropertyMarkEnd(False)
    End Sub
    ''' <summary>
    ''' Extends the selection with the children of every selected group that are not yet selected,
    ''' then applies it. Example: selection [G1, X] where G1 has children A and B becomes [G1, X, A,
    ''' B]. New names are appended after the original entries, so indices 0 to nsel still match the
    ''' open flags recorded in is_open, which are written back after SetListNameSelect.
    ''' </summary>
    Public Sub CmdGroupSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdGroupSelectAll.Click
        Dim arr() As String
        Dim i As Int32
        Dim is_open() As Boolean
        Dim obj As LMHypKernelWrp11.CLMObject
        Dim cl() As String
        Dim j As Object
        Dim nn As Int32
        Dim nsel As Int32

        m_kernel.GetListNameSelect(arr)
        ' nn starts as the selection length and is the next free index; is_open gets nn+1 slots,
        ' enough for every original entry.
        nn = UBound(arr) + 1
        ReDim is_open(nn)
        nsel = UBound(arr)
        For i = 0 To nsel
            m_kernel.GetObjectFromName(arr(i), obj)

            If Not obj Is Nothing Then
                If obj.isGroup Then
                    is_open(i) = obj.IsGroupOpen
                    obj.GroupGetChildsName(cl)
                    For j = 0 To UBound(cl)
                        If Not m_formDocument.IsInList(arr, cl(j)) Then
                            ReDim Preserve arr(nn)
                            arr(nn) = cl(j)
                            nn += 1
                        End If
                    Next
                End If
            End If

        Next
        ' After the new selection is applied, each original group's open flag is set back to the
        ' value recorded before.
        m_kernel.SetListNameSelect(arr)
        For i = 0 To nsel
            m_kernel.GetObjectFromName(arr(i), obj)
            If obj IsNot Nothing Then
                If obj.isGroup Then
                    obj.IsGroupOpen = is_open(i)
                End If
            End If
        Next
        KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.RefreshVisibleNodes(ThumbnailRefreshOptions.None, True)
    End Sub
    Public Sub MenuItemBringtoFront_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdToFront.Click
        m_formDocument.MenuItemBringtoFront_Click(sender, e)
    End Sub
    Public Sub MenuItemSendtoBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdToBack.Click
        m_formDocument.MenuItemSendtoBack_Click(sender, e)
    End Sub
    Public Sub MenuItemAlignLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAlignLeft.Click
        m_formDocument.MenuItemAlignLeft_Click(sender, e)
    End Sub
    Public Sub MenuItemAlignRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAlignRight.Click
        m_formDocument.MenuItemAlignRight_Click(sender, e)
    End Sub
    Public Sub MenuItemAlignTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAlignTop.Click
        m_formDocument.MenuItemAlignTop_Click(sender, e)
    End Sub
    Public Sub MenuItemAlignBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAlignBottom.Click
        m_formDocument.MenuItemAlignBottom_Click(sender, e)
    End Sub
    Public Sub MenuItemEnlargeLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEnlargeLeft.Click
        m_formDocument.MenuItemEnlargeLeft_Click(sender, e)
    End Sub

    Public Sub MenuItemEnlargeRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEnlargeRight.Click
        m_formDocument.MenuItemEnlargeRight_Click(sender, e)
    End Sub

    Public Sub MenuItemEnlargeTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEnlargeTop.Click
        m_formDocument.MenuItemEnlargeTop_Click(sender, e)
    End Sub

    Public Sub MenuItemEnlargeBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEnlargeBottom.Click
        m_formDocument.MenuItemEnlargeBottom_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Regenerates the kernel's objects; AdjustEnabled enables this item from its regenEnabled
    ''' argument.
    ''' </summary>
    Public Sub CmdRefreshObjects_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdRefreshObjects.Click
        m_kernel.RegenerateObjects()
    End Sub
#End Region
#Region "Doc menu"
    ''' <summary>
    ''' The add-parent list is rebuilt at each opening so it follows the current selection and
    ''' objects.
    ''' </summary>
    Private Sub SubAddParent_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubAddParent.DropDownOpened
        PopulateParentMenu()
    End Sub
    ''' <summary>
    ''' Trims the document menu back to its design-time items, then appends a "select element" entry
    ''' for each kernel object whose page rectangle contains the mouse position in play panel
    ''' coordinates. Objects are scanned from the last index down, so entries appear in reverse list
    ''' order. Any exception is swallowed so the menu still shows.
    ''' </summary>
    Private Sub ContextMenuDoc_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuDoc.Opened

        Dim ptc As Point
        Dim arrObject() As String
        Dim bHorOk As Boolean
        Dim bVertOk As Boolean


        Try
            ptc = m_panelPlay.PointToClient(MousePosition)
            ' Clear menu

            While ContextMenuDoc.Items.Count > m_mnucount
                ContextMenuDoc.Items.RemoveAt(ContextMenuDoc.Items.Count - 1)
            End While

            ' browse objects
            m_kernel.GetListObjectName(arrObject)
            If arrObject Is Nothing Then
                Exit Sub
            End If
            For i As Int32 = UBound(arrObject) To 0 Step -1
                Dim obj As LMHypKernelWrp11.CLMObject
                m_kernel.GetObjectFromName(arrObject(i), obj)
                ' Bounds are inclusive on both edges: an object at X 100 with w 50 matches mouse X
                ' from 100 to 150.
                bHorOk = ptc.X >= obj.XRelativeToPage And ptc.X <= obj.XRelativeToPage + obj.w
                bVertOk = ptc.Y >= obj.YRelativeToPage And ptc.Y <= obj.YRelativeToPage + obj.h
                If bHorOk And bVertOk Then
                    Dim mn As New ToolStripMenuItem
                    mn.Text = m_ResManString.GetString("RES_SELECT_ELEMENT") + " " + obj.objectname
                    mn.Tag = obj
                    ContextMenuDoc.Items.Add(mn)

                    ' A locked object gets a disabled entry with no click handler, so it cannot be
                    ' selected from here.
                    If obj.IsLock Then
                        mn.Enabled = False
                    Else
                        AddHandler mn.Click, AddressOf SelectElement_Click
                    End If
                End If
            Next
            ' The separator is shown whenever the kernel list has objects, even if none lies under
            ' the mouse; this line is not reached when the list is Nothing.
            LastDocDelimiter.Visible = arrObject.Count > 0
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Selects the object stored in the clicked entry's Tag. With Control held the name is appended
    ''' to the current selection, so [A, B] becomes [A, B, C]; otherwise the selection is cleared
    ''' and only this object is selected. Array.Resize creates a new array when list is Nothing, so
    ''' an empty current selection works in both branches.
    ''' </summary>
    Public Sub SelectElement_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim obj As LMHypKernelWrp11.CLMObject
        Dim list() As String
        obj = sender.Tag


        If Control.ModifierKeys And Keys.Control Then
            m_kernel.GetListNameSelect(list)
            System.Array.Resize(list, If(list Is Nothing, 1, list.Length + 1))
            list(list.Length - 1) = (obj.objectname)
        Else
            m_kernel.UnSelectAll()
            System.Array.Resize(list, 1)
            list(0) = obj.objectname
        End If

        m_kernel.SetListNameSelect(list)
    End Sub
    ''' <summary>
    ''' Creates a group object and puts the current selection into it, between undo begin and end
    ''' marks. The selection is captured before creation and applied again afterwards, and the new
    ''' group goes into the sender's Tag so the application form's AddGroup_Click receives it the
    ''' same way as from an existing-group entry. When creation returns an empty name nothing is
    ''' added, but the undo mark is still closed.
    ''' </summary>
    Public Sub CmdNewGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'enable undo
        m_kernel.UndoPropertyMarkBegin(False)
        Dim arr() As String
        Dim g As String
        Dim obj As LMHypKernelWrp11.CLMObject

        m_kernel.GetListNameSelect(arr)
        g = m_kernel.AddObjectNoDlgDim0("LMGRP")
        If g <> "" Then
            m_kernel.GetObjectFromName(g, obj)
            sender.tag = obj
            m_kernel.SetListNameSelect(arr)
            KernelCtx.FormApp.AddGroup_Click(sender, Nothing)
            'add it
        End If
        m_kernel.UndoPropertyMarkEnd(False)
        ' In group mode the whole object tree is reloaded after the change.
        If KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.GroupMode Then KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
    End Sub
#End Region
#Region "Page menu"
    ''' <summary>
    ''' Page commands click the matching page-bar button so its handler does the work; PerformClick
    ''' raises Click only when the button can be selected, so a disabled page-bar button makes the
    ''' menu command do nothing.
    ''' </summary>
    Private Sub CmdPageNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPageNew.Click
        KernelCtx.FormApp.m_FormBarPages.butNewPage.PerformClick()
    End Sub
    Private Sub CmdPageRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPageRename.Click
        KernelCtx.FormApp.m_FormBarPages.butRenamePage.PerformClick()
    End Sub
    Private Sub CmdPageCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPageCopy.Click
        KernelCtx.FormApp.m_FormBarPages.butCopyPage.PerformClick()
    End Sub
    Private Sub CmdPageDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPageDelete.Click
        KernelCtx.FormApp.m_FormBarPages.butDeletePage.PerformClick()
    End Sub
    Private Sub CmdGoTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPageGoTo.Click
        KernelCtx.FormApp.m_FormBarPages.butGotoPage.PerformClick()
    End Sub
#End Region
End Class
