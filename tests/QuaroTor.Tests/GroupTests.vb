Imports System.Reflection
Imports System.Windows.Forms
Imports LMWebCreatorKernelRes11

' Groups, parent containers, nesting mode and links, from the ribbon and the document's menus.
<Collection(AppCollection.Name)>
Public Class GroupTests
    Inherits EditTestBase

    ''' <summary>
    ''' The base class stores the fixture for every helper used here.
    ''' </summary>
    Public Sub New(app As AppFixture)
        MyBase.New(app)
    End Sub

    ''' <summary>
    ''' The group names come back in argument order. An object outside any group gives "", as the
    ''' removal test shows.
    ''' </summary>
    Private Function GroupOf(doc As FormDocument, ParamArray objects As String()) As String()
        Return m_app.UIGet(Function() objects.Select(Function(n) Obj(doc, n).groupName).ToArray())
    End Function

    ''' <summary>
    ''' GetParentObject's objectname gives the name of the container that holds the object.
    ''' </summary>
    Private Function ParentOf(doc As FormDocument, name As String) As String
        Return m_app.UIGet(Function() Obj(doc, name).GetParentObject().objectname)
    End Function

    ''' <summary>The hover list of a ribbon split button, as the program fills it when the pointer enters.</summary>
    Private Function HoverList(fill As String, button As Elegant.Ui.SplitButton) As Control()
        ' The private fill method is invoked by name, as the program does when the pointer enters
        ' the button. The first popup item is skipped, and tests then pick entries by their Text.
        Return m_app.UIGet(Function()
                               GetType(QuaroTor.FormApp).GetMethod(fill, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_app.App, Nothing)
                               Return button.Popup.Items.Cast(Of Control).Skip(1).ToArray()
                           End Function)
    End Function

    ''' <summary>
    ''' With no group yet, add-to-group makes Grp1 for a and b, and add-to-new-group makes Grp2 for
    ''' c. Picking Grp1 from the hover list then moves c out of Grp2 into Grp1.
    ''' </summary>
    <Fact>
    Public Sub GroupButtonsPutTheSelectionInANewOrChosenGroup()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL")
                    Dim b = Add(doc, "LMBOX")
                    Dim c = Add(doc, "LMLINE")
                    SelectOnly(doc, a, b)
                    m_app.Click(m_app.App.ribSelectAddToGroup)
                    Assert.Equal({"Grp1", "Grp1"}, GroupOf(doc, a, b))
                    SelectOnly(doc, c)
                    m_app.Click(m_app.App.ribSelectAddToNewGroup)
                    Assert.Equal({"Grp1", "Grp1", "Grp2"}, GroupOf(doc, a, b, c))
                    SelectOnly(doc, c)
                    Dim item = Assert.Single(HoverList("RefreshGroupList", m_app.App.ribSelectAddToGroup), Function(i) i.Text = "Grp1")
                    m_app.Click(item)
                    Assert.Equal("Grp1", GroupOf(doc, c)(0))
                End Sub)
    End Sub

    ''' <summary>
    ''' While Grp1 is locked, removing a from it has no effect. Once unlocked, a leaves the group
    ''' and b stays. The menu's select-all then selects the group and b. Removing the group keeps
    ''' both objects and clears b's group name.
    ''' </summary>
    <Fact>
    Public Sub RemoveFromGroupSpareslockedGroupsAndDeleteGroupKeepsMembers()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL")
                    Dim b = Add(doc, "LMBOX")
                    SelectOnly(doc, a, b)
                    m_app.Click(m_app.App.ribSelectAddToNewGroup)
                    m_app.UI(Sub() doc.m_kernel.SetLockStateToObject("Grp1", 1))
                    SelectOnly(doc, a)
                    m_app.Click(m_app.App.ribSelectRemoveFromGroup)
                    Assert.Equal("Grp1", GroupOf(doc, a)(0))
                    m_app.UI(Sub() doc.m_kernel.SetLockStateToObject("Grp1", 0))
                    m_app.Click(m_app.App.ribSelectRemoveFromGroup)
                    Assert.Equal({"", "Grp1"}, GroupOf(doc, a, b))
                    SelectOnly(doc, "Grp1")
                    ' The waits let the group selection settle before the menu command, and let
                    ' the menu's own update finish before the selection is read.
                    m_app.WaitIdle()
                    m_app.UI(Sub() doc.m_contextMenus.CmdGroupSelectAll.PerformClick())
                    m_app.WaitIdle()
                    Assert.Equal({"Grp1", b}, Selected(doc))
                    m_app.UI(Sub() doc.m_contextMenus.CmdRemoveGroup.PerformClick())
                    Assert.Equal({a, b}, Names(doc))
                    Assert.Equal("", GroupOf(doc, b)(0))
                End Sub)
    End Sub

    ''' <summary>
    ''' The new panel wraps a and b and becomes the single selection. a keeps its page position
    ''' (50,60) even though it now sits inside the panel.
    ''' </summary>
    <Fact>
    Public Sub SelectionMovesIntoANewPanelAChosenParentAndBackUp()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMBOX", 50, 60, 20, 20)
                    Dim b = Add(doc, "LMLINE", 100, 90, 20, 20)
                    Dim outer = Add(doc, "LMPANEL", 10, 10, 400, 300)
                    SelectOnly(doc, a, b)
                    m_app.Click(m_app.App.ribSelectAddToNewPanel)
                    Dim panel = Assert.Single(Selected(doc))
                    Assert.Equal({panel, panel}, {ParentOf(doc, a), ParentOf(doc, b)})
                    Assert.Equal(New Drawing.Point(50, 60), m_app.UIGet(Function() New Drawing.Point(Obj(doc, a).XRelativeToPage, Obj(doc, a).YRelativeToPage)))
                    ' Choosing outer from the hover list moves the new panel into outer.
                    Dim item = Assert.Single(HoverList("RefreshParentList", m_app.App.ribSelectAddToParent), Function(i) i.Text = outer)
                    m_app.Click(item)
                    Assert.Equal(outer, ParentOf(doc, panel))
                    SelectOnly(doc, a)
                    ' The split button's own click handler is invoked through reflection with a
                    ' alone selected. It moves a under outer as well, and a's page x stays 50.
                    m_app.UI(Sub() GetType(QuaroTor.FormApp).GetMethod("ribSelectAddToParent_ButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_app.App, {m_app.App.ribSelectAddToParent, EventArgs.Empty}))
                    Assert.Equal(outer, ParentOf(doc, a))
                    Assert.Equal(50, m_app.UIGet(Function() Obj(doc, a).XRelativeToPage))
                End Sub)
    End Sub

    <Fact>
    Public Sub NestingModeToggleIsSaved()
        Dim errors = m_app.Errors.Count
        ' settings.ini is searched for anywhere under the fixture's root, and Single requires
        ' exactly one copy.
        Dim settings = Function() File.ReadAllText(Directory.GetFiles(m_app.Root, "settings.ini", SearchOption.AllDirectories).Single())
        Dim toggle = CType(Rib("ribSelectionNestingModeActive"), Elegant.Ui.ToggleButton)
        m_app.Click(toggle)
        ' The state is read after the first click, so the test holds whichever way the toggle
        ' started. Pressed is written as -1 and released as 0, and the second click writes the
        ' opposite value.
        Dim pressed = m_app.UIGet(Function() toggle.Pressed)
        Assert.Contains("Pref.NestingModeActive=" & If(pressed, "-1", "0"), settings())
        m_app.Click(toggle)
        Assert.Contains("Pref.NestingModeActive=" & If(pressed, "0", "-1"), settings())
        Assert.Empty(m_app.Errors.Skip(errors))
    End Sub

    <Fact>
    Public Sub LinkIsSetFromTheDialogAndOffersFollowLinkToAPage()
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL")
                    ' The link dialog opened from the Select tab is cancelled, so no link is set
                    ' and follow-link stays disabled for a.
                    m_app.AnswerNextDialog(DialogResult.Cancel)
                    m_app.Click(m_app.App.ribSelectLink)
                    SelectOnly(doc, a)
                    Assert.False(Enabled(m_app.App.ribSelectFollowLink))
                    ' The answer types "about.pag" into the dialog's only TextBox and accepts it.
                    ' After that, selecting a again enables follow-link.
                    m_app.AnswerNextDialog(Sub(f)
                                               f.Controls.OfType(Of TextBox)().Single().Text = "about.pag"
                                               CType(f.AcceptButton, Button).PerformClick()
                                           End Sub)
                    m_app.Click(m_app.App.ribHomeLink)
                    Assert.Equal("about.pag", m_app.UIGet(Function() Obj(doc, a).Link))
                    SelectOnly(doc, a)
                    Assert.True(Enabled(m_app.App.ribSelectFollowLink))
                End Sub)
    End Sub

    <Fact>
    Public Sub NextLinkCyclesThroughLinkedObjects()
        WithDoc(Sub(doc)
                    ' Only the first and third objects get links, so the second shows that
                    ' next-link skips objects without one.
                    Dim names = {Add(doc, "LMTXT"), Add(doc, "LMTXT"), Add(doc, "LMTXT")}
                    m_app.UI(Sub()
                                 Obj(doc, names(0)).Link = "http://example.com"
                                 Obj(doc, names(2)).Link = "index.pag"
                             End Sub)
                    SelectOnly(doc, names(0))
                    m_app.Click(m_app.App.ribTextNextLink)
                    ' From the first object, next-link goes to the third. From the third, the menu
                    ' command wraps round to the first.
                    Assert.Equal({names(2)}, Selected(doc))
                    m_app.UI(Sub() doc.m_contextMenus.CmdNextLink.PerformClick())
                    Assert.Equal({names(0)}, Selected(doc))
                End Sub)
    End Sub
End Class
