Imports System.Windows.Forms
Imports QuaroTor

<Collection(AppCollection.Name)>
Public Class PanelTests
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    ''' <summary>Adds count text objects through the object bar and returns them.</summary>
    Private Function AddTexts(doc As LMWebCreatorKernelRes11.FormDocument, count As Integer) As LMHypKernelWrp11.CLMObject()
        ' Each click adds one text object; the returned array is every object on the page, which
        ' equals the added ones only on a page that started empty.
        For i = 1 To count
            m_app.Click(m_app.App.ribObjText)
        Next
        Return m_app.UIGet(Function() doc.m_kernel.Page.Objects.ToArray())
    End Function

    Private Function Selection(doc As LMWebCreatorKernelRes11.FormDocument) As String()
        ' GetListNameSelect fills names by reference, and Nothing (no selection) becomes an empty
        ' array so Assert.Equal can compare arrays.
        Return m_app.UIGet(Function()
                               Dim names As String() = Nothing
                               doc.m_kernel.GetListNameSelect(names)
                               Return If(names, {})
                           End Function)
    End Function

    ''' <summary>Loads the licence (always refused here) as KernelCtx.InitLicense does after the checks the fixture skips.</summary>
    Private Sub LoadLicence()
        ' Licence is static, so it is loaded once per test run and later calls return at once.
        If KernelCtx.Licence IsNot Nothing Then Return
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        ' The non-public static GetLicence is called with KernelCtx.BidonKernel, and its result is
        ' stored in Licence, as the summary above says.
        Dim lic = GetType(KernelCtx).GetMethod("GetLicence", flags).Invoke(Nothing, {KernelCtx.BidonKernel})
        GetType(KernelCtx).GetProperty("Licence", flags).SetValue(Nothing, lic)
    End Sub

    Private Function Tree() As UCObjectTreeUserControl
        ' The panel's tree is declared with another type, so it is cast to reach ElementTreeView
        ' and the tree's buttons.
        Return CType(m_app.App.m_FormBarListElements.UcObjectTree1, UCObjectTreeUserControl)
    End Function

    Private Sub SelectInTree(name As String)
        ' Selecting the tree node is what passes the selection to the kernel, as Selection then
        ' confirms.
        m_app.UI(Sub() Tree().ElementTreeView.SelectedNode = Tree().ElementTreeView.GetNodeByName(name))
    End Sub

    <Fact>
    Public Sub WebServicesSignInIsRefused()
        m_app.OpenNewEditableDocument("WebServicesSignInIsRefused")
        Try
            Site.AnswerLater(m_app, Sub(f)
                                        ' Every top-level TextBox gets the same user text, and
                                        ' AcceptButton submits it.
                                        For Each t In f.Controls.OfType(Of TextBox)()
                                            t.Text = "someone"
                                        Next
                                        ' The refusal arrives as a modal message inside Press;
                                        ' AnswerNested answers it OK and records its text for the
                                        ' check below.
                                        Using Site.AnswerNested(f, DialogResult.OK)
                                            Site.Press(f.AcceptButton)
                                        End Using
                                        ' The sign-in dialog stays open after the refusal, so it
                                        ' is cancelled here to let Click return.
                                        f.DialogResult = DialogResult.Cancel
                                    End Sub)
            m_app.Click(m_app.App.ribToolsWebService)
            Assert.Contains("refused", Site.Nested.Last())
        Finally
            m_app.CloseDocuments()
        End Try
        ' Errors is checked after the Finally block, so documents are already closed and any error
        ' raised while closing them counts too.
        Assert.Empty(m_app.Errors)
    End Sub

    <Fact>
    Public Sub ResetPanelsRebuildsThePagesAndElementsPanels()
        m_app.WithNewDocument("ResetPanelsRebuildsThePagesAndElementsPanels", Sub(doc)
                                         ' The old panel objects are kept so the test can show the
                                         ' reset replaced them instead of just refreshing them.
                                         Dim oldPages = m_app.App.m_FormBarPages
                                         Dim oldElements = m_app.App.m_FormBarListElements
                                         m_app.Click(m_app.App.ribHomeResetToolbars)
                                         Assert.NotSame(oldPages, m_app.App.m_FormBarPages)
                                         Assert.NotSame(oldElements, m_app.App.m_FormBarListElements)
                                         ' The rebuilt pages panel must list the open project's
                                         ' index.pag again.
                                         Assert.Contains(m_app.UIGet(Function() m_app.App.m_FormBarPages.ListBoxPages.Items.Cast(Of String).ToList()), Function(s) s.EndsWith("index.pag"))
                                         Assert.True(m_app.UIGet(Function() m_app.App.m_FormBarListElements.Visible))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub ObjectBarToggleAndRibbonAutoHideAreSaved()
        ' The toggle is checked against its starting state, so the test holds whatever state the
        ' shared fixture left.
        Dim shown = m_app.UIGet(Function() m_app.App.ribToolsToggleNavbar.Pressed)
        m_app.Click(m_app.App.ribToolsToggleNavbar)
        ' The setting is stored as Boolean.ToString, so it reads "True" or "False".
        Assert.Equal((Not shown).ToString(), LMHypAppWRP11.LMSettings.GetValue("Setting.NavBarVisible", ""))
        Assert.Equal(Not shown, m_app.UIGet(Function() m_app.App.Panel3.Visible))
        ' A second click restores the starting state for the tests that follow.
        m_app.Click(m_app.App.ribToolsToggleNavbar)

        ' Minimizing the ribbon and restoring it each write Setting.AutoHideRibbon at once,
        ' without a separate save step.
        m_app.UI(Sub() m_app.App.ribFormApp.Minimized = True)
        Assert.Equal("True", LMHypAppWRP11.LMSettings.GetValue("Setting.AutoHideRibbon", ""))
        m_app.UI(Sub() m_app.App.ribFormApp.Minimized = False)
        Assert.Equal("False", LMHypAppWRP11.LMSettings.GetValue("Setting.AutoHideRibbon", ""))
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' A restart: the main window as its designer code builds it (the first step of every start; the rest of
    ''' the constructor sets up the running program), then the saved "False" restored as
    ''' FormApp.PanelsAndLocalization.vb does.
    ''' </summary>
    <Fact>
    Public Sub ObjectBarHiddenBeforeARestartStaysHidden()
        Dim states = m_app.UIGet(Function()
                                     ' GetUninitializedObject creates a FormApp without running
                                     ' its constructor; Form's own constructor and then
                                     ' InitializeComponent run by hand, so only the designer part
                                     ' is built.
                                     Dim f = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(FormApp)), FormApp)
                                     GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(f, Nothing)
                                     GetType(FormApp).GetMethod("InitializeComponent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
                                     ' Out of the window, which is never shown here, the bar's Visible is its own.
                                     f.Controls.Remove(f.Panel3)
                                     Dim atStart = {f.ribToolsToggleNavbar.Pressed, f.Panel3.Visible}
                                     ' Passing the Pressed property ByRef to TryParse makes VB
                                     ' write the parsed False back through the property's setter,
                                     ' which is what hides the panel.
                                     Boolean.TryParse("False", f.ribToolsToggleNavbar.Pressed)
                                     Dim restored = {f.ribToolsToggleNavbar.Pressed, f.Panel3.Visible}
                                     ' Panel3 was taken out of f's Controls, so disposing f would
                                     ' not dispose it; it is disposed separately.
                                     f.Panel3.Dispose()
                                     f.Dispose()
                                     Return {atStart, restored}
                                 End Function)
        ' The designer starts with the toggle pressed and the bar visible; after the restore both
        ' are False.
        Assert.Equal({True, True}, states(0))
        Assert.Equal({False, False}, states(1))
    End Sub

    <Fact>
    Public Sub AboutShowsTheLicenceAsNotRegistered()
        ' The licence is loaded first, so the About dialog has one to show.
        LoadLicence()
        ' registered starts True and demo False, so a dialog that was never answered fails both
        ' checks.
        Dim demo As Boolean, registered As Boolean = True
        Site.AnswerLater(m_app, Sub(f)
                                    Dim a = CType(f, FormAbout)
                                    ' Demo mode counts only when both the demo panel and the buy
                                    ' button are visible.
                                    demo = a.PanelDemo.Visible AndAlso a.btnBuyNow.Visible
                                    registered = a.PanelRegisted.Visible
                                    a.DialogResult = DialogResult.OK
                                End Sub)
        m_app.Click(m_app.App.aboutRbnBtn)
        Assert.True(demo)
        Assert.False(registered)
        Assert.Empty(m_app.Errors)
    End Sub

    <Fact>
    Public Sub ObjectTreeSelectsHidesAndLocksObjects()
        m_app.WithNewDocument("ObjectTreeSelectsHidesAndLocksObjects", Sub(doc)
                                         Dim objs = AddTexts(doc, 2)
                                         SelectInTree(objs(0).objectname)
                                         Assert.Equal({objs(0).objectname}, Selection(doc))
                                         ' VisibleButton hides only the selected first object from
                                         ' editing.
                                         m_app.Click(Tree().VisibleButton)
                                         Assert.False(m_app.UIGet(Function() objs(0).IsEditVisible))
                                         SelectInTree(objs(1).objectname)
                                         ' Locking the second object must not lock the first, and
                                         ' the first must stay hidden.
                                         m_app.Click(Tree().LockButton)
                                         Assert.True(m_app.UIGet(Function() objs(1).IsLock))
                                         Assert.True(m_app.UIGet(Function() objs(0).IsEditVisible = False AndAlso Not objs(0).IsLock))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub PositionPanelResizesTheSelectedObject()
        m_app.WithNewDocument("PositionPanelResizesTheSelectedObject", Sub(doc)
                                         Dim obj = AddTexts(doc, 1)(0)
                                         SelectInTree(obj.objectname)
                                         ' Two clicks on VisibleButton hide the object and then
                                         ' show it again, leaving it visible.
                                         m_app.Click(Tree().VisibleButton)
                                         m_app.Click(Tree().VisibleButton)
                                         m_app.UI(Sub()
                                                      m_app.App.m_UcElement.TabControl1.SelectedTab = m_app.App.m_UcElement.TabPosition
                                                      ' The fields are the NumericUpDown controls of the
                                                      ' tab's first child, in Controls order; the third,
                                                      ' index 2, is the one whose value the object's w
                                                      ' reads back.
                                                      Dim fields = m_app.App.m_UcElement.TabPosition.Controls(0).Controls.OfType(Of NumericUpDown)().ToArray()
                                                      fields(2).Value = 321
                                                  End Sub)
                                         Assert.Equal(321, m_app.UIGet(Function() obj.w))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub PropertiesTabShowsTheSelectedObjectAndTakesAnEdit()
        m_app.WithNewDocument("PropertiesTabShowsTheSelectedObjectAndTakesAnEdit", Sub(doc)
                                          Dim objs = AddTexts(doc, 2)
                                          SelectInTree(objs(0).objectname)
                                          Dim grid = m_app.App.m_UcElement.PropertyGrid
                                          m_app.UI(Sub()
                                                       m_app.App.m_UcElement.TabControl1.SelectedTab = m_app.App.m_UcElement.TabPropertyGrid
                                                       Dim item As GridItem = grid.SelectedGridItem
                                                       ' The walk goes from the selected item up to the
                                                       ' root, so the search starts from the whole grid.
                                                       While item.Parent IsNot Nothing
                                                           item = item.Parent
                                                       End While
                                                       ' Categories and their direct children are searched,
                                                       ' two levels deep, for the first item labelled
                                                       ' "Text".
                                                       Dim text = item.GridItems.Cast(Of GridItem)().SelectMany(Function(g) {g}.Concat(g.GridItems.Cast(Of GridItem)())).First(Function(g) g.Label = "Text")
                                                       ' A new text object shows its own name as its text,
                                                       ' so the grid shows the first object.
                                                       Assert.Equal(objs(0).objectname, CStr(text.Value))
                                                       ' SetValue is looked up on the item's runtime type
                                                       ' and called with the new value, and the edit must
                                                       ' reach the object's Text.
                                                       text.GetType().GetMethod("SetValue").Invoke(text, {"Edited", Nothing})
                                                   End Sub)
                                          Assert.Equal("Edited", m_app.UIGet(Function() objs(0).Text))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub DocumentMenuOffersTheObjectsUnderTheCursor()
        Dim doc = m_app.OpenNewEditableDocument("DocumentMenuOffersTheObjectsUnderTheCursor")
        Try
            Dim objs = AddTexts(doc, 2)
            m_app.UI(Sub()
                         ' The first object spans 20000 units from -5000, covering any cursor
                         ' point; the second sits at -6000 and is only 10 units wide, so only the
                         ' first lies under the cursor.
                         objs(0).x = -5000 : objs(0).y = -5000 : objs(0).w = 20000 : objs(0).h = 20000
                         objs(1).x = -6000 : objs(1).y = -6000 : objs(1).w = 10
                     End Sub)
            Dim menu = doc.m_contextMenus.ContextMenuDoc
            Dim items = m_app.UIGet(Function()
                                        ' OnOpened is raised through reflection so the menu builds
                                        ' its per-object items without a real right-click.
                                        GetType(ToolStripDropDown).GetMethod("OnOpened", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(menu, {EventArgs.Empty})
                                        Return menu.Items.OfType(Of ToolStripMenuItem)().Where(Function(i) TypeOf i.Tag Is LMHypKernelWrp11.CLMObject).ToList()
                                    End Function)
            Dim names = items.Select(Function(i) CType(i.Tag, LMHypKernelWrp11.CLMObject).objectname).ToList()
            Assert.Contains(objs(0).objectname, names)
            Assert.DoesNotContain(objs(1).objectname, names)
            ' The item's text ends with its object's name.
            Assert.EndsWith(objs(0).objectname, items(names.IndexOf(objs(0).objectname)).Text)
            ' Clearing the selection first shows that clicking the item is what selects the
            ' object.
            m_app.UI(Sub() doc.m_kernel.UnSelectAll())
            m_app.UI(Sub() items(names.IndexOf(objs(0).objectname)).PerformClick())
            Assert.Equal({objs(0).objectname}, Selection(doc))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    <Fact>
    Public Sub RefreshObjectsLeavesTheSelectionInPlace()
        m_app.WithNewDocument("RefreshObjectsLeavesTheSelectionInPlace", Sub(doc)
                                          Dim objs = AddTexts(doc, 2)
                                          m_app.UI(Sub()
                                                       ' The two objects get different x values and are
                                                       ' both selected, so a refresh that moved or reset
                                                       ' them would show in the check below.
                                                       objs(0).x = 10 : objs(1).x = 300
                                                       doc.m_kernel.SetListNameSelect(objs.Select(Function(o) o.objectname).ToArray())
                                                       doc.m_contextMenus.CmdRefreshObjects.PerformClick()
                                                   End Sub)
                                          Assert.Equal({10, 300}, m_app.UIGet(Function() objs.Select(Function(o) o.x).ToArray()))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub EmptyStateOpenButtonShowsTheBrowsePage()
        ' The empty-state button must open the backstage view on the browse page.
        m_app.Click(m_app.App.PageEmptyState.btnExistingProject)
        Assert.True(m_app.UIGet(Function() m_app.App.BackstageView1.Visible AndAlso m_app.App.ribTabControlOpen.SelectedTabPage Is m_app.App.ribTabPageBrowse))
        ' The backstage view is closed again, so the following tests start from the normal window.
        m_app.UI(Sub() m_app.App.ribFormApp.BackstageViewVisible = False)
        Assert.Empty(m_app.Errors)
    End Sub
End Class
