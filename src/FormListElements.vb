' Drives the element panel, which holds an object tree and a properties area for the objects of
' the active document. RefreshListCOMs asks the document kernel for the selected names and turns
' each one into a property object through GetPropertyClass. It then hands those objects to the
' shared property grid on KernelCtx.FormApp. AddElement adds a new object to the tree and, on
' mobile, scrolls the document to it, while the title bar controls move the panel into a popup
' form and a timer flashes its title. Most members work on KernelCtx.FormApp.FormDocument and
' return early when no document is open.
Imports System.Drawing

Public Class FormListElements

    Private m_ResMan As New Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)

    Private WithEvents SC_ListBox As FormListElements.SubClass

    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_kernelmanage As KernManage.CKernelManage

    ''' <summary>
    ''' InProcess stops RefreshListCOMs from running again while a call is already under way;
    ''' m_blnInitDone makes OnActivated reset that flag only on the first activation.
    ''' </summary>
    Public formvisible As Boolean = True
    Private m_blnInitDone As Boolean = False
    Private InProcess As Boolean = False
    ''' <summary>
    ''' Puts the properties panel on the left and the tree on the right of a vertical split, and
    ''' records the swap in m_inverted.
    ''' </summary>
    Public Sub SetupForMC()
        SplitContainer1.Orientation = Orientation.Vertical
        panProperties.Parent = SplitContainer1.Panel1
        panTree.Parent = SplitContainer1.Panel2
        m_inverted = True
    End Sub
    <CLSCompliant(False)> _
    Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel)

        MyBase.New()

        m_kernel = kern

        Me.InitializeComponent()

        ' apppath keeps the executable's folder with a trailing backslash, so file names can be
        ' added straight to it.
        Dim fit As New IO.FileInfo(Application.ExecutablePath)
        apppath = fit.Directory.FullName + "\"

        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls, kern)

        m_kernelmanage = New KernManage.CKernelManage

        ' Index 0 is the flat view, and cboView_SelectedIndexChanged turns GroupMode off for it.
        cboView.SelectedIndex = 0

        lblResetToolbars.Text = KernelCtx.FormApp.ribHomeResetToolbars.Text
        Panel1.Width = lblResetToolbars.Width

    End Sub

    ''' <summary>
    ''' The switch defaults to 1, so the newer tree is used unless the setting holds another value,
    ''' and any exception from reading it falls back to the older UCObjectTree.
    ''' </summary>
    Protected Function CreateUCObjectTree() As UCObjectTreeBase
        Try
            If m_kernel.GetAppSwitch("features", "usenewobjecttree", 1) = 1 Then
                Return New UCObjectTreeUserControl()
            End If
        Catch
        End Try
        Return New UCObjectTree()
    End Function

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        If m_blnInitDone = False Then
            InProcess = False
            m_blnInitDone = True
        End If
    End Sub
    ''' <summary>
    ''' Orders objects so that each group comes first and its members follow it, sorted by name,
    ''' with text compared in upper case. The group key is the group name of a member, or the
    ''' object's own name for a group. For example, group "Nav" and its member "link" have equal
    ''' keys, so the group sorts first.
    ''' </summary>
    Private Class ElementSort
        Implements IComparer

        Private m_kernel As LMHypKernelWrp11.CLMKernel

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim o1 As LMHypKernelWrp11.CLMObject
            Dim o2 As LMHypKernelWrp11.CLMObject

            m_kernel.GetObjectFromName(x.UserID, o1)
            m_kernel.GetObjectFromName(y.UserID, o2)

            ' An object that cannot be resolved by name compares equal to everything, so it stays
            ' where the sort leaves it.
            If o1 Is Nothing Or o2 Is Nothing Then
                Return 0
            End If

            Dim g1, g2 As String

            g1 = o1.groupName
            g2 = o2.groupName

            If o1.isGroup Then
                g1 = o1.objectname
            End If

            If o2.isGroup Then
                g2 = o2.objectname
            End If

            If g1.ToUpper > g2.ToUpper Then
                Return 1
            ElseIf g1.ToUpper < g2.ToUpper Then
                Return -1
            ElseIf o1.isGroup And Not o2.isGroup Then
                Return -1
            ElseIf o2.isGroup And Not o1.isGroup Then
                Return 1
            Else
                If o1.objectname.ToUpper > o2.objectname.ToUpper Then
                    Return 1
                ElseIf o1.objectname.ToUpper < o2.objectname.ToUpper Then
                    Return -1
                Else
                    Return 0
                End If
            End If
        End Function

        Public Sub New(ByVal kernel As LMHypKernelWrp11.CLMKernel)
            m_kernel = kernel
        End Sub
    End Class
    ''' <summary>
    ''' The value is late bound, so the = comparison is made against whatever type functionName
    ''' holds at run time.
    ''' </summary>
    Public Function FindFunctionName(ByVal candidate As System.Reflection.MemberInfo, ByVal functionName As Object) As Boolean
        Return (candidate.Name = functionName)
    End Function

    ' Delegate function used by FindMembers.
    Public Shared Function FullNameFilter(ByVal candidate As System.Reflection.MemberInfo, _
                                          ByVal name As Object) As Boolean
        Return (candidate.Name = name)
    End Function
    Public Sub ClearList()
        UcObjectTree1.ClearAll()
    End Sub
    ''' <summary>
    ''' Uses the active document's kernel rather than the one given to the constructor, and returns
    ''' Nothing when there is no document or no manager.
    ''' </summary>
    Public Function GetManageObjectFromName(ByVal username As String) As KernelManageObject.CLMManageObject
        Dim form As FormDocument = KernelCtx.FormApp.FormDocument
        If form Is Nothing Then
            Return Nothing
        End If
        Dim myport As LMHypKernelWrp11.CLMKernel = form.m_kernel
        If m_kernelmanage Is Nothing Then
            Return Nothing
        End If
        Return m_kernelmanage.GetManageObjectFromName(myport, username)
    End Function
    ''' <summary>
    ''' Builds a property object in a fixed order: kernel properties first, then the manage object's
    ''' property class, then a wrapper picked by the object's dll name. Only the page and text dll
    ''' names get a wrapper; any other name, or an unknown object, gives Nothing.
    ''' </summary>
    Public Function GetPropertyClass(ByVal username As String) As Object
        If KernelCtx.FormApp.FormDocument Is Nothing Then Return Nothing
        Dim propClass As Object = Nothing
        Dim myport As LMHypKernelWrp11.CLMKernel = KernelCtx.FormApp.FormDocument.m_kernel
        myport.GetObjectPropertiesFromName(username, propClass)
        If propClass Is Nothing Then
            Dim objectmanage As Object = GetManageObjectFromName(username)
            If Not objectmanage Is Nothing Then
                propClass = objectmanage.GetPropertyClass
            Else
                Dim myObject As LMHypKernelWrp11.CLMObject = Nothing
                myport.GetObjectFromName(username, myObject)
                If myObject Is Nothing = False Then
                    Select Case myObject.dllname
                        Case "LMPAGE.DLL"
                            Dim mypage As New LMWebCreatorPageRes11.NETComClass
                            mypage.SetObject(myObject)
                            propClass = mypage
                        Case "LMTXT.DLL"
                            Dim mytxt As New LMWebCreatorTxtRes11.NETComClass
                            mytxt.SetObject(myObject)
                            propClass = mytxt
                    End Select
                End If
            End If
        End If

        Return propClass
    End Function
    ''' <summary>
    ''' The tab is only set when it is not already selected, so a current selection is left alone.
    ''' </summary>
    Public Sub ActiveTabElement()
        If KernelCtx.FormApp.m_UcElement.TabControl1.SelectedTab Is KernelCtx.FormApp.m_UcElement.TabElement = False Then
            KernelCtx.FormApp.m_UcElement.TabControl1.SelectedTab = KernelCtx.FormApp.m_UcElement.TabElement
        End If
    End Sub
    ''' <summary>
    ''' The object is looked up in the active document's kernel, and it is added to the tree before
    ''' the mobile scroll walks up its parents.
    ''' </summary>
    Public Sub AddElement(ByVal name As String)
        Dim form As FormDocument = KernelCtx.FormApp.FormDocument
        If form Is Nothing Then Return
        Dim port As LMHypKernelWrp11.CLMKernel = form.m_kernel

        Dim o As LMHypKernelWrp11.CLMObject
        port.GetObjectFromName(name, o)
        UcObjectTree1.AddNewObject(o)

        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            Dim TotalY As Integer = 0
            ' Adding each ancestor's y gives the absolute vertical offset; an object at y 40
            ' inside a parent at y 100 under a root at y 0 scrolls to 140.
            While o IsNot Nothing
                TotalY += o.y
                o = o.GetParentObject()
            End While
            form.AutoScrollPosition = New Point(0, TotalY)
            form.m_kernel.UpdateWindows()
        End If

        ActiveTabElement()
    End Sub

    Dim apppath As String
    Dim fitmp As New IO.FileInfo(Application.ExecutablePath)
    ''' <summary>
    ''' When this is False, RefreshListCOMs returns at once and the grid keeps what it showed
    ''' before.
    ''' </summary>
    Dim ShowList As Boolean = True

    Public Sub RefreshListCOMs()

        If ShowList = False Then Exit Sub

        If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub

        Dim port As LMHypKernelWrp11.CLMKernel = KernelCtx.FormApp.FormDocument.m_kernel

        If InProcess Then
            Exit Sub
        End If
        ' The empty Catch swallows every error, so execution always reaches the reset of InProcess
        ' below and later refreshes are not blocked.
        InProcess = True
        Try

            Dim mynames As String()
            port.GetListNameSelect(mynames)
            If Not mynames Is Nothing Then
                ' The array starts with one slot per name and shrinks by one for each name that
                ' has no property class, so it ends exactly k long with no Nothing entries. With 3
                ' names where the second has none, it goes from 3 slots to 2, and k fills slots 0
                ' and 1. If none match, it ends up empty.
                Dim myobjects(UBound(mynames)) As Object
                Dim k As Integer = 0
                For i As Integer = 0 To UBound(mynames)
                    Dim obj As Object = GetPropertyClass(mynames(i))
                    If obj Is Nothing = False Then
                        ' Each property object is bound to the document kernel and the grid before
                        ' the grid receives it.
                        obj.Init(port, KernelCtx.FormApp.m_UcElement.PropertyGrid)
                        myobjects(k) = obj
                        k += 1
                    Else
                        ReDim Preserve myobjects(UBound(myobjects) - 1)
                    End If
                Next
                KernelCtx.FormApp.m_UcElement.PropertyGrid.SelectedObjects = myobjects
            Else
                ' With no selection, both the single and the multiple grid selection are cleared.
                KernelCtx.FormApp.m_UcElement.PropertyGrid.SelectedObject = Nothing
                KernelCtx.FormApp.m_UcElement.PropertyGrid.SelectedObjects = Nothing
            End If
        Catch
        End Try

        InProcess = False
    End Sub

    Private Sub PropertyGrid_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs)
        If KernelCtx.FormApp.FormDocument Is Nothing Then Return
        Dim form As FormDocument = KernelCtx.FormApp.FormDocument
        ' The undo mark for the edit is closed first, whatever property changed.
        form.m_kernel.UndoPropertyMarkEnd(False)

        ' Only size and padding edits change the layout, so only those refresh the player panel.
        If e.ChangedItem.PropertyDescriptor.Name = "Width" Or _
            e.ChangedItem.PropertyDescriptor.Name = "Height" Or _
            e.ChangedItem.PropertyDescriptor.Name = "Padding" Or _
            e.ChangedItem.PropertyDescriptor.Name = "Padding_Left" Or _
            e.ChangedItem.PropertyDescriptor.Name = "Padding_Top" Or _
            e.ChangedItem.PropertyDescriptor.Name = "Padding_Right" Or _
            e.ChangedItem.PropertyDescriptor.Name = "Padding_Bottom" Then

            form.UpdatePlayerPanel()
        End If
    End Sub
    ''' <summary>
    ''' Sends the tree's context menu request to the document's handler, but only when an
    ''' announcement form and a document both exist and the tree allows a menu.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcObjectTree1.ContextMenuCalled
        If KernelCtx.FormApp.formAnnouncement Is Nothing = False Then
            Dim doc As FormDocument = KernelCtx.FormApp.FormDocument
            If doc Is Nothing Then Exit Sub
            Dim kernel As LMHypKernelWrp11.CLMKernel = doc.m_kernel

            If UcObjectTree1.CanShowContextMenu() = False Then
                Exit Sub
            End If
            doc.ContextMenu1_Popup(sender, e)
        End If
    End Sub

    Private Sub FormToolObjects_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End Sub

#Region "Gestion Window title"

    Dim g_downpos As New Point
    Dim colPageInfo As New Collection
    Public m_inverted As Boolean = False
    Public Sub CheckControlContext()

        ' The unpin button is hidden while the element tab already lives in the popup.
        butUnpin.Visible = Not KernelCtx.FormApp.m_ShowTabElemInPopup

        If KernelCtx.FormApp Is Nothing = False Then
            If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub
            Dim kernel As LMHypKernelWrp11.CLMKernel = KernelCtx.FormApp.FormDocument.m_kernel
        End If

    End Sub

    ''' <summary>
    ''' Moves the element tab into the popup, shows the popup owned by the main form if it is
    ''' hidden, and brings it to the front; UnpinAction does the same from the title bar.
    ''' </summary>
    Private Sub ButUStrlTabElemToPopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButUStrlTabElemToPopup.Click
        KernelCtx.FormApp.SetUCtrlTabElementInPopup()
        If KernelCtx.FormApp.m_FormBarElement.Visible = False Then
            KernelCtx.FormApp.m_FormBarElement.Show(KernelCtx.FormApp)
        End If
        KernelCtx.FormApp.m_FormBarElement.BringToFront()
    End Sub
    Private Sub ButShowPopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButShowPopup.Click
        If KernelCtx.FormApp.m_FormBarElement.Visible = False Then
            KernelCtx.FormApp.m_FormBarElement.Show(KernelCtx.FormApp)
        End If
        KernelCtx.FormApp.m_FormBarElement.BringToFront()
    End Sub

    Private Sub UnpinAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panTitleButtons.DoubleClick, panTitleInner.DoubleClick, panTitle.DoubleClick, lblTitle.DoubleClick, butUnpin.Click
        KernelCtx.FormApp.SetUCtrlTabElementInPopup()
        If KernelCtx.FormApp.m_FormBarElement.Visible = False Then
            KernelCtx.FormApp.m_FormBarElement.Show(KernelCtx.FormApp)
        End If
        KernelCtx.FormApp.m_FormBarElement.BringToFront()
    End Sub

    ''' <summary>
    ''' Closing also moves the tab into the popup first, then hides the popup, so the tab stays in
    ''' the popup while it is out of sight.
    ''' </summary>
    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        KernelCtx.FormApp.SetUCtrlTabElementInPopup()
        KernelCtx.FormApp.m_FormBarElement.Hide()
    End Sub

    ''' <summary>
    ''' One handler serves both buttons; sender is late bound, so any control that raises it gets
    ''' the highlight colour.
    ''' </summary>
    Private Sub butUnpin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles butUnpin.MouseEnter, butClose.MouseEnter
        sender.BackColor = SystemColors.GradientActiveCaption
    End Sub

    Private Sub butUnpin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles butUnpin.MouseLeave, butClose.MouseLeave
        sender.BackColor = SystemColors.ActiveCaption
    End Sub

    ''' <summary>
    ''' A queue of colours that m_timer_Tick takes from the front, one per tick.
    ''' </summary>
    Dim m_flashColors As New ArrayList
    Dim WithEvents m_timer As New Timer

    ''' <summary>
    ''' Six colours at 75 ms each give about 450 ms of flashing, ending on the normal caption
    ''' colour. Calling this again during a flash refills the queue and starts over.
    ''' </summary>
    Public Sub FlashElementTitle()
        m_flashColors.Clear()
        m_flashColors.Add(Color.White)
        m_flashColors.Add(SystemColors.ActiveCaption)
        m_flashColors.Add(Color.White)
        m_flashColors.Add(SystemColors.ActiveCaption)
        m_flashColors.Add(Color.White)
        m_flashColors.Add(SystemColors.ActiveCaption)
        m_timer.Interval = 75
        m_timer.Start()
    End Sub
    Private Sub m_timer_Tick(sender As Object, e As System.EventArgs) Handles m_timer.Tick
        ' The timer stops on the first tick that finds the queue empty, which is the seventh tick
        ' of a full flash.
        If m_flashColors.Count = 0 Then
            m_timer.Stop()
            Exit Sub
        End If
        Dim c As Color = m_flashColors(0)
        m_flashColors.RemoveAt(0)
        panTitleInner.BackColor = c
    End Sub
#End Region

    Private Sub UcObjectTree1_KeyboardShortcutEvent(e As PreviewKeyDownEventArgs) Handles UcObjectTree1.KeyboardShortcutEvent
        KernelCtx.FormApp.GLOBAL_PreviewKeyDown(e)
    End Sub
    Private Sub cboView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboView.SelectedIndexChanged
        ' Index 0 shows a flat tree, and any other index groups it.
        If cboView.SelectedIndex = 0 Then
            UcObjectTree1.GroupMode = False
        Else
            UcObjectTree1.GroupMode = True
        End If
    End Sub

    Private Sub lblResetToolbars_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblResetToolbars.LinkClicked
        ' Reuses the main form's toolbar reset handler, passing no sender or event data.
        KernelCtx.FormApp.ribHomeResetToolbars_Click(Nothing, Nothing)
    End Sub

#Region "API"

    ''' <summary>
    ''' ClientToScreen writes the screen coordinates back into the POINTAPI passed by reference.
    ''' </summary>
    Private Declare Function ClientToScreen Lib "user32.dll" Alias "ClientToScreen" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer

    Private Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure
#End Region

    ''' <summary>
    ''' Attaches to an existing window handle and sends every message to CallBackProc instead of the
    ''' default handling. A handler must call CallDefWndProc for a message to get normal processing.
    ''' </summary>
    Public Class SubClass
        Inherits NativeWindow
        Public Event CallBackProc(ByRef m As Message)
        Public Sub New(ByVal handle As IntPtr)
            Me.AssignHandle(handle)
        End Sub
        Protected Overrides Sub WndProc(ByRef m As Message)
            RaiseEvent CallBackProc(m)
        End Sub
        Public Sub CallDefWndProc(ByRef m As Message)
            MyBase.WndProc(m)
        End Sub
    End Class

End Class
