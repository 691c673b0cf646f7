Imports System.Windows.Forms
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11

''' <summary>Setup shared by the editing, insert, text, arrange and group tests.</summary>
Public MustInherit Class EditTestBase
    ''' <summary>
    ''' The collection fixture shared by all the tests in the collection. The constructor stores it,
    ''' and every helper reaches the application through it.
    ''' </summary>
    Protected ReadOnly m_app As AppFixture

    Protected Sub New(app As AppFixture)
        m_app = app
    End Sub

    ''' <summary>Runs body on a fresh editable document, then closes it and shows the object tree's tab again;
    ''' no error dialog may have shown meanwhile.</summary>
    Protected Sub WithDoc(body As Action(Of FormDocument))
        ' The error count is taken before the document opens, so Skip(errors) checks only the
        ' errors raised during this body.
        Dim errors = m_app.Errors.Count
        Dim doc = m_app.OpenNewEditableDocument("Edit")
        Try
            body(doc)
        Finally
            ' This runs even when the body's assertions fail. The next test then finds no document
            ' open and the object tree's tab in front, whichever panel the body switched to.
            m_app.CloseDocuments()
            ShowPanel(m_app.App.m_FormBarListElements)
        End Try
        ' This is reached only when the body did not throw. Any error dialog recorded meanwhile
        ' fails the test.
        Assert.Empty(m_app.Errors.Skip(errors))
    End Sub

    ''' <summary>
    ''' The defaults mean "keep what the kernel gave". Because the position checks are x &gt;= 0 and
    ''' y &gt;= 0, an explicit 0 is still applied. Width and height are set only when above 0. The
    ''' return value is the kernel's generated name, such as "Panel1".
    ''' </summary>
    Protected Function Add(doc As FormDocument, type As String, Optional x As Integer = -1, Optional y As Integer = -1, Optional w As Integer = 0, Optional h As Integer = 0) As String
        Return m_app.UIGet(Function()
                               Dim n = doc.m_kernel.AddObjectNoDlgDim0(type)
                               Dim o = Obj(doc, n)
                               If x >= 0 Then o.x = x
                               If y >= 0 Then o.y = y
                               If w > 0 Then o.w = w
                               If h > 0 Then o.h = h
                               Return n
                           End Function)
    End Function

    ''' <summary>
    ''' This is Shared and does not go through the fixture, so callers wrap it in UIGet or UI. The
    ''' object comes back through GetObjectFromName's ByRef argument.
    ''' </summary>
    Protected Shared Function Obj(doc As FormDocument, name As String) As CLMObject
        Dim o As CLMObject = Nothing
        doc.m_kernel.GetObjectFromName(name, o)
        Return o
    End Function

    ''' <summary>
    ''' Names keeps the kernel's list order, which the z-order test reads as back to front.
    ''' </summary>
    Protected Function Names(doc As FormDocument) As String()
        Return m_app.UIGet(Function() doc.m_kernel.Page.Objects.Select(Function(o) o.objectname).ToArray())
    End Function

    ''' <summary>
    ''' The kernel can leave s as Nothing, so an empty array is returned in that case. That lets
    ''' Assert.Empty and array comparisons work.
    ''' </summary>
    Protected Function Selected(doc As FormDocument) As String()
        Return m_app.UIGet(Function()
                               Dim s As String() = Nothing
                               doc.m_kernel.GetListNameSelect(s)
                               Return If(s, New String() {})
                           End Function)
    End Function

    ''' <summary>
    ''' The selection is replaced by the given names in the given order, and the first name is what
    ''' the arrange commands treat as the reference.
    ''' </summary>
    Protected Sub SelectOnly(doc As FormDocument, ParamArray objects As String())
        m_app.UI(Sub() doc.m_kernel.SetListNameSelect(objects))
    End Sub

    ''' <summary>Brings to the front every tab page that holds c, as clicks on the tabs do.</summary>
    Protected Sub ShowPanel(c As Control)
        ' Every TabPage on the way up from c is selected in its TabControl, so nested tabs all
        ' come to the front. The cast assumes each TabPage sits directly in a TabControl.
        m_app.UI(Sub()
                     For Each page In Ancestors(c).OfType(Of TabPage)()
                         CType(page.Parent, TabControl).SelectedTab = page
                     Next
                 End Sub)
    End Sub

    ''' <summary>
    ''' This yields c itself first, then each parent, stopping once Parent is Nothing.
    ''' </summary>
    Private Shared Iterator Function Ancestors(c As Control) As IEnumerable(Of Control)
        While c IsNot Nothing
            Yield c
            c = c.Parent
        End While
    End Function

    ''' <summary>OnClick alone, with no mouse press before it.</summary>
    Protected Sub Press(c As Control)
        ' The protected OnClick is raised through reflection, so the Click event fires without any
        ' mouse press before it. The object bar test relies on that difference.
        m_app.UI(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty}))
    End Sub

    ''' <summary>A control of the main window by name, private ones too.</summary>
    Protected Function Rib(name As String) As Control
        ' The name is looked up as a property of FormApp, Public or not. A name with no such
        ' property makes GetProperty return Nothing, and GetValue then throws.
        Return CType(GetType(QuaroTor.FormApp).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(m_app.App), Control)
    End Function

    Protected Function Enabled(c As Control) As Boolean
        ' The wait comes first, so enable states that the previous click or selection change
        ' updates later are read after they settle.
        m_app.WaitIdle()
        Return m_app.UIGet(Function() c.Enabled)
    End Function
End Class

' Undo, clipboard, delete, select all, refresh and reload, through the ribbon and the document's menus.
<Collection(AppCollection.Name)>
Public Class EditTests
    Inherits EditTestBase

    Public Sub New(app As AppFixture)
        MyBase.New(app)
    End Sub

    ''' <summary>
    ''' The last add is undone first, leaving Panel1. The context menu's undo then removes the
    ''' panel, and with nothing left to undo the ribbon button turns off.
    ''' </summary>
    <Fact>
    Public Sub UndoFromRibbonAndContextMenuTakesBackEachAdd()
        WithDoc(Sub(doc)
                    m_app.Click(m_app.App.ribObjPanel)
                    m_app.Click(m_app.App.ribObjBox)
                    Assert.Equal(2, Names(doc).Length)
                    Assert.True(Enabled(m_app.App.ribHomeUndo))
                    m_app.Click(m_app.App.ribHomeUndo)
                    Assert.Equal({"Panel1"}, Names(doc))
                    m_app.UI(Sub() doc.m_contextMenus.CmdUndo.PerformClick())
                    Assert.Empty(Names(doc))
                    Assert.False(Enabled(m_app.App.ribHomeUndo))
                End Sub)
    End Sub

    ''' <summary>
    ''' The cut panel is pasted back at the end of the list, and its x goes from 40 to 50. Copying
    ''' and pasting the selected panel gives Panel2, which becomes the only selection.
    ''' </summary>
    <Fact>
    Public Sub CutCopyPasteThroughTheRibbon()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL", 40, 50)
                    Add(doc, "LMBOX")
                    SelectOnly(doc, a)
                    m_app.Click(m_app.App.ribHomeCut)
                    Assert.Equal({"Box1"}, Names(doc))
                    m_app.Click(m_app.App.ribHomePaste)
                    Assert.Equal({"Box1", "Panel1"}, Names(doc))
                    Assert.Equal(50, m_app.UIGet(Function() Obj(doc, "Panel1").x))
                    m_app.Click(m_app.App.ribHomeCopy)
                    m_app.Click(m_app.App.ribHomePaste)
                    Assert.Equal({"Box1", "Panel1", "Panel2"}, Names(doc))
                    Assert.Equal({"Panel2"}, Selected(doc))
                End Sub)
    End Sub

    ''' <summary>
    ''' Delete depends on focus. With the ribbon's grid-width box focused, nothing is deleted. With
    ''' the document's play panel focused, a is deleted. With the object tree focused, the Select
    ''' tab's delete removes b.
    ''' </summary>
    <Fact>
    Public Sub DeleteActsOnlyWhileDocumentOrTreeHasFocus()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL")
                    Dim b = Add(doc, "LMBOX")
                    SelectOnly(doc, a)
                    m_app.UI(Sub() m_app.App.ribHomeGridWidth.Focus())
                    m_app.Click(m_app.App.ribHomeDelete)
                    Assert.Equal({a, b}, Names(doc))
                    m_app.UI(Sub() doc.panelPlay.Focus())
                    m_app.Click(m_app.App.ribHomeDelete)
                    Assert.Equal({b}, Names(doc))
                    m_app.UI(Sub() m_app.App.m_FormBarListElements.UcObjectTree1.Focus())
                    SelectOnly(doc, b)
                    m_app.Click(m_app.App.ribSelectDelete)
                    Assert.Empty(Names(doc))
                End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllLeavesOutHiddenAndLockedObjects()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL")
                    Dim b = Add(doc, "LMBOX")
                    Dim c = Add(doc, "LMLINE")
                    ' Locking c with state 1 is enough to keep it out of select all.
                    m_app.UI(Sub() doc.m_kernel.SetLockStateToObject(c, 1))
                    m_app.Click(m_app.App.ribHomeSelectAll)
                    Assert.Equal({a, b}, Selected(doc))
                End Sub)
    End Sub

    ''' <summary>
    ''' a exists when the document is saved, and b is added only afterwards. Both ribbon refreshes
    ''' and the menu refresh must keep b and its x of 40. Reload goes back to the saved state, so
    ''' only a remains.
    ''' </summary>
    <Fact>
    Public Sub ReloadDropsUnsavedChangesWhileRefreshKeepsThem()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL", 20, 20, 300, 50)
                    m_app.Click(m_app.App.ribFileSave2)
                    Dim b = Add(doc, "LMBOX", 40, 100, 50, 50)
                    m_app.Click(m_app.App.ribHomeRefresh)
                    m_app.Click(m_app.App.ribSelectRefresh)
                    SelectOnly(doc, a, b)
                    ' Pending work from the selection change finishes before the menu command
                    ' runs.
                    m_app.WaitIdle()
                    m_app.UI(Sub() doc.m_contextMenus.CmdRefreshObjects.PerformClick())
                    Assert.Equal({a, b}, Names(doc))
                    Assert.Equal(40, m_app.UIGet(Function() Obj(doc, b).x))
                    m_app.Click(m_app.App.ribHomeReload)
                    Assert.Equal({a}, Names(doc))
                End Sub)
    End Sub
End Class
