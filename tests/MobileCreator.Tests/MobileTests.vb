Imports System.Windows.Forms
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11
Imports QuaroTor

' The mobile edition (the program started as MobileCreator3.exe): new project, the layout toolbar and the rebuild.
<Collection(AppCollection.Name)>
Public Class MobileTests
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    ''' <summary>Runs body on a fresh editable .lmc project (the shipped mobile template) holding panel Panel1 with
    ''' children Box1 and Box2, Box1 selected; then closes it. No error dialog may show meanwhile.</summary>
    Private Sub WithDoc(body As Action(Of FormDocument))
        Dim errors = m_app.Errors.Count
        Dim lwc = m_app.NewProjectFile("Mobile")
        Dim lmc = Path.ChangeExtension(lwc, ".lmc")
        File.Copy(Path.Combine(m_app.AppFolder, "Lib", "Materials", "Projects", "Project.lmc"), lmc)
        File.Delete(lwc)
        Dim doc = m_app.OpenEditableDocument(lmc)
        Try
            m_app.UI(Sub()
                         doc.m_kernel.AddObjectNoDlgDim0("LMPANEL")
                         doc.m_kernel.ActiveParent = "Panel1"
                         doc.m_kernel.AddObjectNoDlgDim0("LMBOX")
                         doc.m_kernel.AddObjectNoDlgDim0("LMBOX")
                         doc.m_kernel.ActiveParent = ""
                         doc.m_kernel.SetListNameSelect({"Box1"})
                     End Sub)
            body(doc)
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors.Skip(errors))
    End Sub

    Private Function Obj(doc As FormDocument, name As String) As CLMObject
        Return m_app.UIGet(Function()
                               Dim o As CLMObject = Nothing
                               doc.m_kernel.GetObjectFromName(name, o)
                               Return o
                           End Function)
    End Function

    ''' <summary>Saves through File > Save and returns the object's values in the saved .pag.</summary>
    Private Function Saved(doc As FormDocument, name As String) As Dictionary(Of String, String)
        m_app.Click(m_app.App.ribFileSave2)
        Dim page = m_app.UIGet(Function() doc.m_kernel.GetCurrentPageFilename())
        Return LMHypAppWRP11.TextFormat.ReadSections(page.Replace("\"c, Path.DirectorySeparatorChar)).Select(Function(s) s.Value).First(Function(v) v("objectname") = name)
    End Function

    ''' <summary>A private control of the main window.</summary>
    Private Function Rib(name As String) As Control
        Return CType(GetType(FormApp).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m_app.App), Control)
    End Function

    Private Sub SetValue(box As Elegant.Ui.NumericUpDown, value As Integer)
        m_app.WaitIdle()
        m_app.UI(Sub() box.Value = value)
    End Sub

    <Fact>
    Public Sub NewMobileProjectIsCreatedFromTheShippedTemplateAndOpened()
        Dim template = Path.Combine(m_app.AppFolder, "Lib", "Materials", "Projects")
        Dim before = Directory.GetFiles(template).Select(Function(f) f & File.GetLastWriteTimeUtc(f).Ticks).ToArray()
        Dim folder = Path.Combine(m_app.Root, "new")
        m_app.AnswerNextDialog(Sub(f)
                                   Dim boxes = f.Controls.OfType(Of TextBox)().ToArray()
                                   boxes(0).Text = "Phone"
                                   boxes(1).Text = folder
                                   f.DialogResult = DialogResult.OK
                               End Sub)
        m_app.Click(m_app.App.ribFileNewProject)
        Try
            Dim lmc = Path.Combine(folder, "Phone", "Phone.lmc")
            Assert.True(File.Exists(lmc))
            Assert.True(File.Exists(Path.Combine(folder, "Phone", "index.pag")))
            Assert.Equal(lmc, m_app.UIGet(Function() m_app.App.FormDocument?.Context.Project.Filename))
            Assert.Equal(before, Directory.GetFiles(template).Select(Function(f) f & File.GetLastWriteTimeUtc(f).Ticks).ToArray())
        Finally
            m_app.CloseDocuments()
        End Try
    End Sub

    <Fact>
    Public Sub ContentAlignmentSetsThePanelsChildAlignAndTheChildrensFloat()
        WithDoc(Sub(doc)
                    m_app.UI(Sub() doc.m_kernel.SetListNameSelect({"Panel1"}))
                    m_app.WaitIdle()
                    Assert.True(m_app.UIGet(Function() m_app.App.RibbonGroupContentAlignment.Visible))
                    m_app.Click(m_app.App.ribContentAlignmentRight)
                    Assert.Equal(3, Obj(doc, "Panel1").IsChildsAlign)
                    Assert.Equal("3", Saved(doc, "Panel1")("IsChildsAlign"))
                    Assert.Equal("2", Saved(doc, "Box2")("floating"))
                End Sub)
    End Sub

    ' The parent alignment group, shown for a child of a panel, and "relative center" with its notice.
    <Fact>
    Public Sub ParentAlignmentAndRelativeCenterAlignTheSelectedObjectsParent()
        WithDoc(Sub(doc)
                    m_app.WaitIdle()
                    Assert.True(m_app.UIGet(Function() m_app.App.RibbonGroupParentAlignment.Visible))
                    m_app.Click(m_app.App.ribParentAlignmentRight)
                    Assert.Equal("3", Saved(doc, "Panel1")("IsChildsAlign"))
                    Dim answered = m_app.Answered.Count
                    m_app.AnswerNextDialog(DialogResult.Yes)
                    m_app.Click(m_app.App.ribRelativeAlignmentCenter)
                    Assert.Equal(answered + 1, m_app.Answered.Count)
                    Assert.Equal("2", Saved(doc, "Panel1")("IsChildsAlign"))
                End Sub)
    End Sub

    <Fact>
    Public Sub DockingAndRelativeAlignmentChangeTheSelectedObject()
        WithDoc(Sub(doc)
                    m_app.Click(m_app.App.ribRelativeAlignmentRight)
                    Assert.Equal(2, Obj(doc, "Box1").floating)
                    m_app.Click(m_app.App.ribRelativeAlignmentTop)
                    m_app.Click(m_app.App.ribRelativeAlignmentLineBreak)
                    Dim box = Saved(doc, "Box1")
                    Assert.Equal({"1", "1", "3"}, {box("DockInParent"), box("floating"), box("clear")})
                End Sub)
    End Sub

    <Fact>
    Public Sub MarginAndPaddingBoxesSetTheSelectedObject()
        WithDoc(Sub(doc)
                    m_app.UI(Sub() doc.m_kernel.SetListNameSelect({"Panel1"}))
                    SetValue(m_app.App.ribMarginLeft, 7)
                    SetValue(m_app.App.ribPaddingTop, 5)
                    Assert.Equal(7D, Obj(doc, "Panel1").margin_left)
                    Dim box = Saved(doc, "Panel1")
                    Assert.Equal({"7", "5"}, {box("margin_left"), box("padding_top")})
                End Sub)
    End Sub

    ' A full-width object takes a height but no width, and full width turns off again; and a width the element
    ' cannot take (its padding is wider): the program's message.
    <Fact>
    Public Sub DimensionsSetWidthHeightFullWidthAndAutoHeight()
        WithDoc(Sub(doc)
                    SetValue(m_app.App.ribWidth, 80)
                    SetValue(m_app.App.ribHeight, 60)
                    Dim y = Obj(doc, "Box1").y
                    m_app.Click(Rib("ribDimensionsFullWidth"))
                    m_app.WaitIdle()
                    Assert.Equal({False, True}, m_app.UIGet(Function() {m_app.App.ribWidth.Enabled, m_app.App.ribHeight.Enabled}))
                    SetValue(m_app.App.ribHeight, 90)
                    Dim box = Saved(doc, "Box1")
                    Assert.Equal({"80", "90", "1"}, {box("prev_w"), box("h"), box("IsFullWidth")})
                    m_app.Click(Rib("ribDimensionsFullWidth"))
                    m_app.Click(Rib("ribDimensionsAutoHeight"))
                    box = Saved(doc, "Box1")
                    Assert.Equal({"80", "True", "0", CStr(y)}, {box("w"), box("autoheight"), box("IsFullWidth"), box("y")})
                    m_app.UI(Sub() doc.m_kernel.SetListNameSelect({"Panel1"}))
                    SetValue(m_app.App.ribPaddingLeft, 30)
                    Dim answered = m_app.Answered.Count
                    m_app.AnswerNextDialog(DialogResult.OK)
                    SetValue(m_app.App.ribWidth, 20)
                    Assert.Equal(answered + 1, m_app.Answered.Count)
                    Assert.Contains(m_app.UIGet(Function() AppCtx.ResManString.GetString("RES_GENERAL_BAD_WIDTH")), m_app.Answered.Last())
                    Assert.Equal(200, Obj(doc, "Panel1").w)
                End Sub)
    End Sub

    <Fact>
    Public Sub RebuildWritesThePagesClosesItsProgressAndKeepsTheDocument()
        WithDoc(Sub(doc)
                    m_app.Click(m_app.App.ribFileSave2)
                    m_app.AnswerNextProgressDialog()
                    m_app.Click(m_app.App.ribMCRegenerate)
                    m_app.WaitIdle()
                    Assert.False(m_app.UIGet(Function() Application.OpenForms.OfType(Of FormConvertProject)().Any()))
                    Assert.Same(doc, m_app.UIGet(Function() m_app.App.FormDocument))
                    Assert.Equal({"Panel1", "Box1", "Box2"}, m_app.UIGet(Function() doc.m_kernel.Page.Objects.Select(Function(o) o.objectname).ToArray()))
                    Dim html = File.ReadAllText(Path.Combine(m_app.UIGet(Function() doc.m_kernel.WebPath), "index.html"))
                    Assert.Contains("mccore.js", html)
                End Sub)
    End Sub
End Class
