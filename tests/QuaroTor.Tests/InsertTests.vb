Imports System.Reflection
Imports System.Windows.Forms
Imports LMWebCreatorKernelRes11

' Elements from the object bar, the Elements gallery and the library galleries, reusable blocks, new pages.
<Collection(AppCollection.Name)>
Public Class InsertTests
    Inherits EditTestBase

    ''' <summary>
    ''' The base class stores the fixture for the helpers.
    ''' </summary>
    Public Sub New(app As AppFixture)
        MyBase.New(app)
    End Sub

    ''' <summary>
    ''' Raising only OnClick adds nothing. The full Click from the fixture then adds one LMPANEL
    ''' named Panel1.
    ''' </summary>
    <Fact>
    Public Sub ObjectBarAddsOnlyAfterThePress()
        WithDoc(Sub(doc)
                    Press(m_app.App.ribObjPanel)
                    Assert.Empty(Names(doc))
                    m_app.Click(m_app.App.ribObjPanel)
                    Assert.Equal({"Panel1"}, Names(doc))
                    Assert.Equal("LMPANEL", m_app.UIGet(Function() Obj(doc, "Panel1").ObjType))
                End Sub)
    End Sub

    ''' <summary>
    ''' The third value is the expected child count of the new object. Accordion, slideshow and tab
    ''' control start with one section, and the other types start with none.
    ''' </summary>
    <Theory>
    <InlineData("ribObjAccordion", "LMACCORDION", 1)>
    <InlineData("ribObjDiaporama", "LMDiaporama", 1)>
    <InlineData("ribObjTabCtl", "LMTABCTL", 1)>
    <InlineData("ribObjForm", "LMSimpleForm", 0)>
    <InlineData("ribObjFooter", "LMFooter", 0)>
    <InlineData("ribObjButton", "LMBUTTON", 0)>
    <InlineData("ribObjWeb", "LMWEBOBJECT", 0)>
    <InlineData("ribObjGalleryDeprecated", "LMGALLERY", 0)>
    <InlineData("ribObjCalendarDeprecated", "LMCALENDAR", 0)>
    <InlineData("ribObjBlogDeprecated", "LMBLOG", 0)>
    Public Sub ObjectBarElementAddsItsTypeAndFirstSection(button As String, type As String, sections As Integer)
        WithDoc(Sub(doc)
                    m_app.Click(Rib(button))
                    ' Only top-level objects (ParentName "") are counted, so sections created as
                    ' children are excluded, and Single requires exactly one.
                    Dim made = m_app.UIGet(Function() doc.m_kernel.Page.Objects.Where(Function(o) o.ParentName = "").ToList())
                    Assert.Equal(type, Assert.Single(made).ObjType)
                    Assert.Equal(sections, m_app.UIGet(Function() made(0).ChildCount()))
                End Sub)
    End Sub

    <Fact>
    Public Sub SecondHeaderIsRefusedWithAWarning()
        WithDoc(Sub(doc)
                    m_app.Click(m_app.App.ribObjHeader)
                    ' The second header is refused: the page still holds one object, and the
                    ' answered-dialog count grows by exactly one, the warning answered OK.
                    Dim answered = m_app.Answered.Count
                    m_app.AnswerNextDialog(DialogResult.OK)
                    m_app.Click(m_app.App.ribObjHeader)
                    Assert.Single(Names(doc))
                    Assert.Equal(answered + 1, m_app.Answered.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub ElementsGalleryItemAddsItsElement()
        WithDoc(Sub(doc)
                    m_app.UI(Sub()
                                 Dim gallery = m_app.App.GalleryElements
                                 ' The gallery is filled only if it is still empty, and the item
                                 ' clicked is the one whose Data is the image button.
                                 If gallery.Items.Count = 0 Then m_app.App.FillRibElements(True)
                                 gallery.ItemClicked(gallery.Items.First(Function(i) i.Data Is m_app.App.ribObjImage))
                             End Sub)
                    ' A fixed 700 ms pause followed by WaitIdle gives the add time to finish
                    ' before the page is read.
                    Threading.Thread.Sleep(700)
                    m_app.WaitIdle()
                    Assert.Equal("LMIMG", m_app.UIGet(Function() Assert.Single(doc.m_kernel.Page.Objects).ObjType))
                End Sub)
    End Sub

    ''' <summary>
    ''' Each library gallery holds a single item. Clicking it adds an object whose Source is the
    ''' file's copy inside the project folder's own subfolder.
    ''' </summary>
    <Theory>
    <InlineData("GalleryFlashs", "LMFLASH", "Flashs", "Banner.swf")>
    <InlineData("GalleryVideos", "LMFLV", "Videos", "Clip.flv")>
    <InlineData("GallerySounds", "LMSnd", "Sounds", "Chime.mp3")>
    Public Sub LibraryGalleryItemAddsItsObjectAndCopiesItsFile(galleryName As String, type As String, folder As String, fileName As String)
        WithDoc(Sub(doc)
                    Dim gallery = CType(Rib(galleryName), Elegant.Ui.Gallery)
                    m_app.UI(Sub() gallery.ItemClicked(Assert.Single(gallery.Items)))
                    Threading.Thread.Sleep(700)
                    m_app.WaitIdle()
                    Dim made = m_app.UIGet(Function() Assert.Single(doc.m_kernel.Page.Objects))
                    ' The expected copy path is the project folder, then the library's subfolder,
                    ' then the file name, and that file must exist on disk.
                    Dim copy = Path.Combine(m_app.UIGet(Function() doc.m_kernel.Project.Folder), folder, fileName)
                    Assert.Equal(type, made.ObjType)
                    Assert.Equal(copy, made.Source)
                    Assert.True(File.Exists(copy))
                End Sub)
    End Sub

    ''' <summary>
    ''' The shipped "Simple" theme lists exactly one block. Adding it gives Panel1 with Label1
    ''' inside it.
    ''' </summary>
    <Fact>
    Public Sub ShippedBlockThemeIsListedAndItsBlockAddedToThePage()
        WithDoc(Sub(doc)
                    Dim blocs As QuaroTor.UserBlocs = m_app.App.m_FormBarBlocs.UserBlocs1
                    ShowPanel(blocs.ComboListTheme)
                    m_app.UI(Sub() blocs.ComboListTheme.SelectedItem = "Simple")
                    m_app.UI(Sub() Assert.Single(blocs.ListViewLibrary.Items.Cast(Of ListViewItem)).Selected = True)
                    m_app.UI(Sub() blocs.ButAddToPageFromLib.PerformClick())
                    Assert.Equal({"Panel1", "Label1"}, Names(doc))
                    Assert.Equal("Panel1", m_app.UIGet(Function() Obj(doc, "Label1").ParentName))
                End Sub)
    End Sub

    ''' <summary>
    ''' The panel and box are selected together and saved as a custom block. Init reloads the bar so
    ''' the block appears in the list.
    ''' </summary>
    <Fact>
    Public Sub CustomBlockIsSavedKeptWithTheProjectAddedToThePageAndDeleted()
        WithDoc(Sub(doc)
                    Dim blocs As QuaroTor.UserBlocs = m_app.App.m_FormBarBlocs.UserBlocs1
                    Add(doc, "LMPANEL")
                    Add(doc, "LMBOX")
                    m_app.Click(m_app.App.ribHomeSelectAll)
                    ShowPanel(blocs.ButAddCustom)
                    m_app.UI(Sub() blocs.ButAddCustom.PerformClick())
                    m_app.UI(Sub() m_app.App.m_FormBarBlocs.Init())
                    ' Tag is an Object, so dir is read late-bound. It is the block's folder, which
                    ' must contain objects.lmb.
                    Dim dir As String = m_app.UIGet(Function() Assert.Single(blocs.ListViewCustom.Items.Cast(Of ListViewItem)).Tag.dir)
                    Assert.True(File.Exists(Path.Combine(dir, "objects.lmb")))
                    m_app.UI(Sub() blocs.ListViewCustom.Items(0).Selected = True)
                    m_app.UI(Sub() blocs.ButAddToPageFromCustom.PerformClick())
                    ' The block is added as new copies, named Panel2 and Box2. Deleting it then
                    ' removes its folder and its list entry.
                    Assert.Equal({"Panel1", "Box1", "Panel2", "Box2"}, Names(doc))
                    m_app.UI(Sub() blocs.ListViewCustom.Items(0).Selected = True)
                    m_app.UI(Sub() blocs.ButDelCustom.PerformClick())
                    Assert.False(Directory.Exists(dir))
                    Assert.Equal(0, m_app.UIGet(Function() blocs.ListViewCustom.Items.Count))
                End Sub)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub NewPageIsCreatedSavedAndShown(fromPagesPanel As Boolean)
        WithDoc(Sub(doc)
                    ' The answer types "about" into the dialog's first TextBox and accepts it,
                    ' whichever of the two buttons opened the dialog.
                    m_app.AnswerNextDialog(Sub(f)
                                               f.Controls.OfType(Of TextBox)().First().Text = "about"
                                               CType(f.AcceptButton, Button).PerformClick()
                                           End Sub)
                    If fromPagesPanel Then
                        ShowPanel(m_app.App.m_FormBarPages)
                        m_app.UI(Sub() m_app.App.m_FormBarPages.butNewPage.PerformClick())
                    Else
                        m_app.Click(m_app.App.ButtonNewPage)
                    End If
                    m_app.WaitIdle()
                    Dim page As String = m_app.UIGet(Function() doc.m_kernel.GetCurrentPageFilename())
                    ' Backslashes are turned into forward slashes before the file name is taken
                    ' and the file is checked. The ".pag" extension is expected to have been added
                    ' to the typed name.
                    Assert.Equal("about.pag", Path.GetFileName(page.Replace("\"c, "/"c)))
                    Assert.True(File.Exists(page.Replace("\"c, "/"c)))
                End Sub)
    End Sub
End Class
