' A user control that shows the currently selected document object across several tabs: element,
' general options, position, actions, rollover, link and a property grid. The selected name is
' kept in the element bar's text. SwapSelectedObject writes that name, and TabControl1_Reset reads
' it back, finds the kernel object and its optional manage object, and fills only the visible tab.
' When a manage object exists, the tab work is handed to it; otherwise DLL-name checks pick page,
' text, menu-system or menu handling. Element-tab controls for unmanaged objects are cached in a
' dictionary, and CleanObjectsNotManageTabelems disposes and clears that cache.
Imports LMWebCreatorKernelRes11.VBHelpers
Imports KernelManageObject
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorCommon

Imports LMWebCreatorPageRes11
Imports LMWebCreatorMenuRes11

Imports LMWebCreatorTxtRes11
Imports LMHypTxtWRP11

Imports LMWebCreatorMenuSystemRes11
Imports LMHypMenuSystemWRP11
Imports LMHYPMENUWRP11
Imports LMHypPageWRP11

Partial Public Class UCElement

#Region "Construction"


    ''' <summary>
    ''' Last name passed to SwapSelectedObject, used to skip a repeated selection. It starts as
    ''' Nothing, and VB string equality treats Nothing like "", so a first call with "" returns at
    ''' once.
    ''' </summary>
    Private m_lastSelectName As String = Nothing
    ''' <summary>
    ''' Created only in Init. Until Init runs it stays Nothing, and GetManageObjectFromName returns
    ''' Nothing for every name.
    ''' </summary>
    Private m_kernelmanage As KernManage.CKernelManage
    ''' <summary>
    ''' Each tab control below is created once in New and reused for every selected object:
    ''' TabControl1_Reset re-initialises these instances rather than building new ones.
    ''' </summary>
    Private m_tabOptions As LMWebCreatorKernelRes11.TabOptions
    Private m_tabPosition As LMWebCreatorKernelRes11.TabPosition
    Private m_tabActions As LMWebCreatorKernelRes11.TabActions
    Private m_tabRollOver As LMWebCreatorKernelRes11.TabRollOver
    ''' <summary>
    ''' Unlike the other tab controls, this one is not docked or added to a page in New.
    ''' TabControl1_Reset swaps it in and out of the link page with controls supplied per object.
    ''' </summary>
    Private m_tabLink As LMWebCreatorKernelRes11.TabLink

    <CLSCompliant(False)> _
    Public Sub Init(ByRef kern As LMHypKernelWrp11.CLMKernel)

        LMInitControls(Me.Controls, kern)

        Me.PropGridHeader2.SetPropGrid(Me.PropertyGrid)

        m_kernelmanage = New KernManage.CKernelManage()


    End Sub
    Public formvisible As Boolean = True

    Public Sub New()


        ' Cet appel est requis par le Concepteur.
        InitializeComponent()
        ' The four docked tab controls fill their host pages. Only these four are added here; the
        ' element and link pages get their content later, per object.
        m_tabOptions = New LMWebCreatorKernelRes11.TabOptions With {.Dock = DockStyle.Fill}
        ' Renames made in the options tab are forwarded to the object tree through
        ' UpdateObjetNameInListBox, so both show the same name.
        AddHandler m_tabOptions.ObjetNameChanged, AddressOf Me.UpdateObjetNameInListBox
        m_tabPosition = New LMWebCreatorKernelRes11.TabPosition With {.Dock = DockStyle.Fill}
        m_tabActions = New LMWebCreatorKernelRes11.TabActions With {.Dock = DockStyle.Fill}
        m_tabRollOver = New LMWebCreatorKernelRes11.TabRollOver With {.Dock = DockStyle.Fill}
        m_tabLink = New LMWebCreatorKernelRes11.TabLink
        TabGeneral.Controls.Add(m_tabOptions)
        TabPosition.Controls.Add(m_tabPosition)
        TabActions.Controls.Add(m_tabActions)
        TabRollOver.Controls.Add(m_tabRollOver)

        ' Stays Nothing unless the kernel call below succeeds; the If after the Try relies on that
        ' to keep the current cultures.
        Dim languagename As String
        ' A kernel instance is created here only to read the application language. The thread
        ' cultures must be set before the tab captions below are read, because
        ' ResourceManager.GetString resolves against CurrentUICulture.
        ' Where COM is not available the language stays unread and the cultures are left as they are.
        Try
            ' Creates the kernel COM object from its class id through late activation rather than
            ' a typed constructor.
            Dim kern = CType(Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("F3936BF5-76F0-43A6-B1FC-6F4CD77B4AB9"))), LMHypKernelWrp11.CLMKernel)

            kern.GetAppliactionLanguage(languagename)
        Catch ex As PlatformNotSupportedException
        End Try
        If Not (languagename Is Nothing) Then
            Threading.Thread.CurrentThread.CurrentCulture = _
          New System.Globalization.CultureInfo(languagename)
            Threading.Thread.CurrentThread.CurrentUICulture = _
            New System.Globalization.CultureInfo(languagename)
        End If


        ' These captions must come after the culture change above to appear in the application
        ' language. The field initialiser for m_ResMan2 has already run before the constructor
        ' body.
        Me.TabElement.Text = m_ResMan2.GetString("TabElement.Text")
        Me.TabGeneral.Text = m_ResMan2.GetString("TabGeneral.Text")
        Me.TabLink.Text = m_ResMan2.GetString("TabLink.Text")
        Me.TabActions.Text = m_ResMan2.GetString("TabActions.Text")
        Me.TabRollOver.Text = m_ResMan2.GetString("TabRollOver.Text")
        Me.TabPosition.Text = m_ResMan2.GetString("TabPosition.Text")
        Me.TabPropertyGrid.Text = m_ResMan2.GetString("TabPropertyGrid.Text")
    End Sub

#End Region

#Region "Methodes properties special events"

    Private m_ResMan As New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    ''' <summary>
    ''' Holds the captions for this control's tabs; m_ResMan points at a shared strings resource in
    ''' the same assembly.
    ''' </summary>
    Private m_ResMan2 As New System.Resources.ResourceManager("QuaroTor.UCElement", Me.GetType().Assembly)

    ' pour les page
    Public Function FindFunctionName(ByVal candidate As System.Reflection.MemberInfo, ByVal functionName As Object) As Boolean
        Return candidate.Name = functionName
    End Function
    ''' <summary>
    ''' Shared form of the same name filter, usable without an instance.
    ''' </summary>
    Public Shared Function FullNameFilter(ByVal candidate As System.Reflection.MemberInfo, ByVal name As Object) As Boolean
        Return candidate.Name = name
    End Function

    ''' <summary>
    ''' Returns Nothing when no document form is open or Init has not run. Otherwise it asks the
    ''' kernel manager for the manage object, using the document's own kernel.
    ''' </summary>
    Public Function GetManageObjectFromName(ByVal username As String) As CLMManageObject
        Dim form As FormDocument = KernelCtx.FormApp.FormDocument
        If form Is Nothing Then
            Return Nothing
        Else
            Dim k As LMHypKernelWrp11.CLMKernel = form.m_kernel
            If m_kernelmanage Is Nothing Then
                Return Nothing
            Else
                Return m_kernelmanage.GetManageObjectFromName(k, username)
            End If
        End If
    End Function

    ''' <summary>
    ''' Shows the named object in the element bar. The same name twice in a row does nothing.
    ''' </summary>
    Public Sub SwapSelectedObject(ByVal name As String)
        ' Reselecting the current name does not rebuild the tabs, which avoids throwing away edits
        ' in progress.
        If name = m_lastSelectName Then Return
        m_lastSelectName = name
        ' The element bar's text is the selection that TabControl1_Reset reads back, so it must be
        ' set before the reset.
        KernelCtx.FormApp.m_FormBarElement.Text = name
        TabControl1_Reset(True)
    End Sub

    ''' <summary>
    ''' Handler for the options tab's name-change event; it passes both names on so the object tree
    ''' can find and relabel its entry.
    ''' </summary>
    Public Sub UpdateObjetNameInListBox(ByVal OldName As String, ByVal NewName As String)

        KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.RenameObject(OldName, NewName)

    End Sub


#Region "Tabs"

    ''' <summary>
    ''' Hides Control.Refresh to also refresh the position and options tab controls before the grid.
    ''' The null checks cover calls made before those fields are set.
    ''' </summary>
    Public Overloads Sub Refresh()

        If Not (m_tabPosition Is Nothing) Then m_tabPosition.Refresh()
        If Not (m_tabOptions Is Nothing) Then m_tabOptions.Refresh()
        Me.PropertyGrid.Refresh()

    End Sub

    ''' <summary>
    ''' Any grid edit reloads the whole object tree. Size and padding edits also update the player
    ''' panel: editing Padding_Left does both, while editing another property only reloads the tree.
    ''' </summary>
    Private Sub PropertyGrid_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid.PropertyValueChanged
        Dim form = KernelCtx.FormApp.FormDocument

        If Not (form Is Nothing) Then
            Dim k = form.m_kernel
            KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
            If e.ChangedItem.PropertyDescriptor.Name = "Width" Or e.ChangedItem.PropertyDescriptor.Name = "Height" Or e.ChangedItem.PropertyDescriptor.Name = "Padding" Or e.ChangedItem.PropertyDescriptor.Name = "Padding_Left" Or e.ChangedItem.PropertyDescriptor.Name = "Padding_Top" Or e.ChangedItem.PropertyDescriptor.Name = "Padding_Right" Or e.ChangedItem.PropertyDescriptor.Name = "Padding_Bottom" Then
                form.UpdatePlayerPanel()
            End If
        End If



    End Sub

    ''' <summary>
    ''' Returns Nothing when no document is open, otherwise that document's kernel.
    ''' </summary>
    Private Function GetKernel() As LMHypKernelWrp11.CLMKernel
        If (KernelCtx.FormApp.FormDocument Is Nothing) Then
            Return Nothing

        Else
            Return KernelCtx.FormApp.FormDocument.m_kernel
        End If

    End Function

    ''' <summary>
    ''' Only the selected tab is filled, so switching tabs triggers the fill for the newly shown
    ''' one.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        TabControl1_Reset(True)
    End Sub

    ''' <summary>
    ''' Fills the selected tab for the object named in the element bar; a Nothing or empty name, or
    ''' an unknown name, leaves every tab as it was. The kernel object is found by that name, then
    ''' the manage object by the kernel object's own objectname. Each tab branch below ends the
    ''' method. Tabs not handled for a type keep their previous content.
    ''' </summary>
    Public Sub TabControl1_Reset(ByVal fullRefresh As Boolean)

        Dim chaine As String = KernelCtx.FormApp.m_FormBarElement.Text
        Dim vbObj As LMHypKernelWrp11.CLMObject = Nothing
        Dim mgtObj As KernelManageObject.CLMManageObject = Nothing

        If Not (chaine Is Nothing) Then
            If (chaine <> "") Then
                GetKernel().GetObjectFromName(chaine, vbObj)

                If Not (vbObj Is Nothing) Then
                    mgtObj = GetManageObjectFromName(vbObj.objectname)

                    If (Me.TabControl1.SelectedTab Is Me.TabElement) Then

                        Dim c
                        ' Cached controls are only removed, not disposed, so they can be added
                        ' back on a later selection.
                        While (Me.TabElement.Controls.Count <> 0)
                            c = Me.TabElement.Controls(0)
                            Me.TabElement.Controls.Remove(c)
                        End While

                        If Not (mgtObj Is Nothing) Then

                            ' The manage object places its own controls on the element page.
                            mgtObj.ShowTabElement(Me.TabElement)

                            If Me.TabControl1.SelectedTab.Visible <> True Then

                                Me.TabControl1.SelectedTab.Visible = True

                            End If

                        Else

                            ' Text objects share one cached TabTxt keyed by the DLL name and reset
                            ' to the new object, while other types are keyed by object name. For
                            ' example, text objects T1 and T2 share one entry, but pages P1 and P2
                            ' get one entry each.
                            If vbObj.dllname.IndexOf("LMTXT.DLL") >= 0 Then
                                Dim tabText As TabTxt
                                If Not (m_objects_not_manage_tabelems.ContainsKey(vbObj.dllname)) Then
                                    tabText = New TabTxt(vbObj, AppCtx.Lang)
                                    tabText.Init()
                                    tabText.BackColor = Color.FromKnownColor(KnownColor.Control)
                                    tabText.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
                                    Me.m_objects_not_manage_tabelems.Add(vbObj.dllname, tabText)
                                Else
                                    tabText = CType(Me.m_objects_not_manage_tabelems(vbObj.dllname), TabTxt)
                                    ' Reset points the shared text tab at the newly selected
                                    ' object instead of building another control.
                                    tabText.Reset(vbObj)
                                End If

                                Me.TabElement.Controls.Add(tabText)

                            Else
                                If Not (m_objects_not_manage_tabelems.ContainsKey(vbObj.objectname)) Then

                                    ' Page tabs are built on any platform; menu-system and menu
                                    ' tabs only when not on mobile. Other DLLs get no entry, so
                                    ' the check below adds nothing and the element page stays
                                    ' empty.
                                    If vbObj.dllname.IndexOf("LMPAGE.DLL") >= 0 Then

                                        Dim tabPageElem = New LMWebCreatorPageRes11.TabPage(vbObj, AppCtx.Lang)
                                        tabPageElem.Init()

                                        tabPageElem.BackColor = Color.FromKnownColor(KnownColor.Control)
                                        tabPageElem.ForeColor = Color.FromKnownColor(KnownColor.WindowText)

                                        Me.m_objects_not_manage_tabelems.Add(vbObj.objectname, tabPageElem)

                                    ElseIf (Not CoreCtx.IsMobile) Then

                                        If vbObj.dllname.IndexOf("LMMENUSYSTEM.DLL") >= 0 Then
                                            ' The general kernel object is converted to the
                                            ' menu-system type, which TabMenuSystem needs.
                                            Dim smnuObj As CLMMenuSystem = vbObj
                                            Dim tabmnuSystem = New TabMenuSystem(smnuObj, AppCtx.Lang)
                                            tabmnuSystem.Init()

                                            tabmnuSystem.BackColor = Color.FromKnownColor(KnownColor.Control)
                                            tabmnuSystem.ForeColor = Color.FromKnownColor(KnownColor.WindowText)

                                            Me.m_objects_not_manage_tabelems.Add(vbObj.objectname, tabmnuSystem)

                                        ElseIf vbObj.dllname.IndexOf("LMMENU.DLL") >= 0 Then
                                            ' Unlike the other element tabs, TabMenu takes no
                                            ' language and gets no Init call.
                                            Dim tabMnu = New TabMenu(vbObj)

                                            tabMnu.BackColor = Color.FromKnownColor(KnownColor.Control)
                                            tabMnu.ForeColor = Color.FromKnownColor(KnownColor.WindowText)

                                            Me.m_objects_not_manage_tabelems.Add(vbObj.objectname, tabMnu)

                                        End If

                                    End If

                                End If
                                ' Adds the cached control only when one exists for this object,
                                ' whether built just now or earlier.
                                If m_objects_not_manage_tabelems.ContainsKey(vbObj.objectname) Then Me.TabElement.Controls.Add(Me.m_objects_not_manage_tabelems(vbObj.objectname))

                            End If

                        End If

                        ' Pins the element control to the top-left corner of the page.
                        If (Me.TabElement.Controls.Count > 0) Then
                            Me.TabElement.Controls(0).Top = 0
                            Me.TabElement.Controls(0).Left = 0
                        End If

                        Exit Sub

                    ElseIf (Me.TabControl1.SelectedTab Is Me.TabGeneral) Then

                        If Not (mgtObj Is Nothing) Then

                            ' The manage object configures the shared options tab itself.
                            mgtObj.SetTabOptions(m_tabOptions)

                        Else

                            If Not (vbObj Is Nothing) Then

                                If vbObj.dllname.IndexOf("LMPAGE.DLL") >= 0 Then
                                    ' The type key ("Page", "MnuSys" or "Txt") tells the options
                                    ' tab which kind of object it is showing; menus hide the tab
                                    ' instead.
                                    m_tabOptions.Init(vbObj, "Page")
                                    m_tabOptions.Visible = True

                                ElseIf vbObj.dllname.IndexOf("LMMENUSYSTEM.DLL") >= 0 Then
                                    m_tabOptions.Init(vbObj, "MnuSys")
                                    m_tabOptions.Visible = True

                                ElseIf vbObj.dllname.IndexOf("LMTXT.DLL") >= 0 Then
                                    m_tabOptions.Init(vbObj, "Txt")
                                    m_tabOptions.Visible = True

                                ElseIf vbObj.dllname.IndexOf("LMMENU.DLL") >= 0 Then

                                    m_tabOptions.Visible = False

                                End If

                            End If

                        End If

                        ' Refreshes whichever path configured the options tab, so it reflects the
                        ' object just set.
                        m_tabOptions.Refresh()

                        Exit Sub

                    ElseIf (Me.TabControl1.SelectedTab Is Me.TabPosition) Then

                        If Not (mgtObj Is Nothing) Then

                            mgtObj.SetTabPosition(m_tabPosition)

                        Else

                            If Not (vbObj Is Nothing) Then

                                If vbObj.dllname.IndexOf("LMPAGE.DLL") >= 0 Then
                                    ' Each object type passes its own set of flags to InitTP; the
                                    ' meaning of each flag is defined by TabPosition.
                                    m_tabPosition.InitTP(vbObj, False, False, False, True, True, False, True, True, False, False, 0.0)
                                    m_tabPosition.Visible = True
                                    Exit Sub

                                ElseIf vbObj.dllname.IndexOf("LMMENUSYSTEM.DLL") >= 0 Then
                                    m_tabPosition.InitTP(vbObj, True, True, True, False, False, False, False, False, True, False, 0.0)
                                    m_tabPosition.Visible = True
                                    Exit Sub

                                ElseIf vbObj.dllname.IndexOf("LMTXT.DLL") >= 0 Then
                                    m_tabPosition.InitTP(vbObj, True, True, True, False, True, True, True, True, True, False, 0.0)
                                    m_tabPosition.Visible = True
                                    Exit Sub

                                ElseIf vbObj.dllname.IndexOf("LMMENU.DLL") >= 0 Then
                                    m_tabPosition.Visible = False
                                    Exit Sub

                                End If

                            End If

                        End If

                    ElseIf (Me.TabControl1.SelectedTab Is Me.TabActions) Then

                        If Not (mgtObj Is Nothing) Then

                            mgtObj.SetTabActions(m_tabActions)
                            Exit Sub

                        Else

                            If Not (vbObj Is Nothing) Then

                                If vbObj.dllname.IndexOf("LMPAGE.DLL") >= 0 Then



                                    ' Event names and their descriptions are read from the page
                                    ' into parallel arrays and handed to the actions tab together.
                                    Dim eventList() As String, eventDesList() As String
                                    vbObj.GetEventsName(eventList)
                                    vbObj.GetEventsDescription(eventDesList)

                                    m_tabActions.Init(vbObj, "", False, True, eventList, eventDesList)
                                    m_tabActions.Visible = True
                                    Exit Sub

                                ElseIf vbObj.dllname.IndexOf("LMMENU") >= 0 Then

                                    m_tabActions.Visible = False
                                    Exit Sub

                                ElseIf vbObj.dllname.IndexOf("LMTXT.DLL") >= 0 Then

                                    m_tabActions.Visible = False
                                    Exit Sub

                                End If


                            End If
                        End If

                    ElseIf (Me.TabControl1.SelectedTab Is Me.TabRollOver) Then

                        If Not (mgtObj Is Nothing) Then

                            mgtObj.SetTabRollOver(m_tabRollOver)
                            Exit Sub

                        Else

                            ' The same prefix test hides rollover for both menu kinds; other
                            ' unmanaged types leave the rollover tab as it was.
                            If vbObj.dllname.IndexOf("LMMENU") >= 0 Then

                                m_tabRollOver.Visible = False
                                Exit Sub

                            End If


                        End If

                    ElseIf (Me.TabControl1.SelectedTab Is Me.TabLink) Then

                        ' The object's branch at index 0 goes to the shared link tab before a
                        ' control is chosen, so m_tabLink holds it even when a manage object
                        ' supplies a different control.
                        Dim branch As LMHypKernelWrp11.CLMBranch
                        vbObj.GetBranch(0, branch)
                        If Not (branch Is Nothing) Then
                            m_tabLink.SetBranch(branch)
                        End If


                        ' The control to show on the link page; if it stays Nothing, the page is
                        ' left empty after the swap below.
                        Dim newcontrol = Nothing
                        If Not (mgtObj Is Nothing) Then
                            newcontrol = mgtObj.GetTabLink(m_tabLink)

                        ElseIf Not (vbObj Is Nothing) Then

                            ' Pages use the shared m_tabLink, but only on desktop.
                            If vbObj.dllname.IndexOf("LMPAGE.DLL") >= 0 AndAlso Not CoreCtx.IsMobile Then newcontrol = m_tabLink

                        ElseIf vbObj.dllname.IndexOf("LMMENU") >= 0 Then
                            m_tabLink.Visible = False

                        ElseIf vbObj.dllname.IndexOf("LMTXT.DLL") >= 0 Then
                            m_tabLink.Visible = False

                        End If

                        ' Pour le moment les Tablink sent, on fait une seul instance par type
                        ' le tab page, texte, image, menu, pianolist

                        If Me.TabLink.Controls.Count = 1 AndAlso
                           newcontrol IsNot Me.TabLink.Controls(0) Then

                            ' When a different control is needed, the current one is removed.
                            ' Controls made for a single object are disposed, but the shared
                            ' m_tabLink is kept for reuse. For example, going from a manage
                            ' object's own control to a page disposes that control and shows
                            ' m_tabLink.
                            Dim c As Object = Me.TabLink.Controls(0)

                            ' Retirer tout les autres controles de tab link
                            Me.TabLink.Controls.Remove(c)

                            If c IsNot Me.m_tabLink Then

                                ' Sauf le tag link standard
                                c.Dispose()
                                c = Nothing
                            End If

                        End If

                        ' Adding only to an empty page means a control that is already showing is
                        ' left untouched instead of being added twice.
                        If (Not (newcontrol Is Nothing) And Me.TabLink.Controls.Count = 0) Then

                            Me.TabLink.Controls.Add(newcontrol)

                            With CType(newcontrol, Control)
                                .Top = 0
                                .Left = 0
                            End With

                        End If



                        Exit Sub

                    ElseIf (Me.TabControl1.SelectedTab Is Me.TabPropertyGrid) Then

                        ' The property grid panel is hidden for menu objects only.
                        If vbObj.dllname.IndexOf("LMMENU.DLL") >= 0 Then
                            Me.PanelPropertygrid.Visible = False
                        Else
                            Me.PanelPropertygrid.Visible = True
                        End If

                        ' masquer les onglets pour un group
                        If vbObj.dllname = "LMGRP.DLL" Then
                            ' Group objects hide every tab control and the grid. This test needs
                            ' the exact DLL name, unlike the substring tests used elsewhere.
                            Me.m_tabActions.Visible = False
                            Me.m_tabLink.Visible = False
                            Me.m_tabPosition.Visible = False
                            Me.m_tabRollOver.Visible = False
                            Me.m_tabOptions.Visible = False
                            Me.PanelPropertygrid.Visible = False
                        End If

                    End If

                End If


            End If
        End If


    End Sub
#End Region

#End Region


    'Control de tous les composant de ct UControle
    'influance profondement la memoi
    Private m_objects_not_manage_tabelems As New Dictionary(Of String, Object)

    ''' <summary>
    ''' Disposes every cached element-tab control and empties the cache, so the next
    ''' TabControl1_Reset builds fresh ones. Dispose is a late-bound call on each stored Object.
    ''' </summary>
    Public Sub CleanObjectsNotManageTabelems()

        For Each o As KeyValuePair(Of String, Object) In m_objects_not_manage_tabelems

            o.Value.dispose()

        Next

        m_objects_not_manage_tabelems.Clear()


    End Sub


End Class
