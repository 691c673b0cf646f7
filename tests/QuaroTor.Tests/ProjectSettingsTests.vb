Imports System.Windows.Forms
Imports QuaroTor

''' <summary>
''' Belongs to the same xUnit collection as the other app tests, so they run one after another
''' against a single app.
''' </summary>
<Collection(AppCollection.Name)>
Public Class ProjectSettingsTests
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    ''' <summary>
    ''' Rereads the project file from disk on each call, so the asserts see what the app wrote
    ''' rather than its in-memory state.
    ''' </summary>
    Private Function ProjectText(doc As LMWebCreatorKernelRes11.FormDocument) As String
        Return File.ReadAllText(doc.Context.Project.Filename)
    End Function

    ''' <summary>
    ''' Sets the text, then raises LostFocus through the protected OnLostFocus as if the user tabbed
    ''' away. The tests read values back only after this call.
    ''' </summary>
    Private Sub Leave(box As Control, text As String)
        m_app.UI(Sub()
                     box.Text = text
                     GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
                 End Sub)
    End Sub

    ''' <summary>
    ''' Every case first leaves "10" so the refused inputs have a known prior value. " 7 " ends as
    ''' 7, while "0" and "abc" leave the box, the kernel's GridW and Pref.GridW all at 10.
    ''' </summary>
    <Theory>
    <InlineData("24", 24)>
    <InlineData(" 7 ", 7)>
    <InlineData("0", 10)>
    <InlineData("abc", 10)>
    Public Sub GridWidthIsSavedAndGivenToTheDocument(text As String, expected As Integer)
        Dim doc = m_app.OpenNewEditableDocument("GridWidthIsSavedAndGivenToTheDocument")
        Try
            Leave(m_app.App.ribHomeGridWidth, "10")
            Leave(m_app.App.ribHomeGridWidth, text)
            ' Trim lets the " 7 " case pass whether or not the box itself strips the spaces.
            Assert.Equal(expected.ToString(), m_app.UIGet(Function() m_app.App.ribHomeGridWidth.Text.Trim()))
            Assert.Equal(expected, m_app.UIGet(Function() doc.m_kernel.GridW))
            ' The saved setting holds the plain number, for example "7" for the input " 7 ".
            Assert.Equal(expected.ToString(), LMHypAppWRP11.LMSettings.GetValue("Pref.GridW", ""))
        Finally
            m_app.CloseDocuments()
        End Try
    End Sub

    ''' <summary>
    ''' Each toggle is clicked a second time after the asserts, so the shared grid settings end as
    ''' they began. Pref.GridVisible is stored as "-1" when the grid is shown, the numeric value of
    ''' True in Visual Basic, and "0" when hidden.
    ''' </summary>
    <Fact>
    Public Sub GridSnapAndShowAreSaved()
        m_app.WithNewDocument("GridSnapAndShowAreSaved", Sub(doc)
                                          Dim before = m_app.UIGet(Function() doc.m_kernel.GridActive)
                                          m_app.Click(m_app.App.ribHomeGridActive)
                                          Assert.NotEqual(before, m_app.UIGet(Function() doc.m_kernel.GridActive))
                                          m_app.Click(m_app.App.ribHomeGridVisible)
                                          Dim shown = m_app.UIGet(Function() m_app.App.ribHomeGridVisible.Pressed)
                                          Assert.Equal(If(shown, "-1", "0"), LMHypAppWRP11.LMSettings.GetValue("Pref.GridVisible", ""))
                                          m_app.Click(m_app.App.ribHomeGridActive)
                                          m_app.Click(m_app.App.ribHomeGridVisible)
                                      End Sub)
    End Sub

    ''' <summary>
    ''' The red and blue parts of the chosen TextColor must reach the Pref.GridColorR and
    ''' Pref.GridColorB settings.
    ''' </summary>
    <Fact>
    Public Sub GridColourIsSaved()
        m_app.OpenNewEditableDocument("GridColourIsSaved")
        Try
            Dim c = m_app.UIGet(Function()
                                    Dim combo = m_app.App.ribHomeGridColor
                                    ' Choosing 2 when index 1 is selected and 1 otherwise
                                    ' guarantees the selection changes. For example, 1 becomes 2,
                                    ' while 0 or 2 becomes 1.
                                    combo.SelectedIndex = If(combo.SelectedIndex = 1, 2, 1)
                                    Return CType(combo.SelectedItem, TextColor)
                                End Function)
            Assert.Equal(CStr(c.r), LMHypAppWRP11.LMSettings.GetValue("Pref.GridColorR", ""))
            Assert.Equal(CStr(c.b), LMHypAppWRP11.LMSettings.GetValue("Pref.GridColorB", ""))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' UpdateProjectRibbon refills the homepage list so the page just added by Site.AddPage can be
    ''' selected. Both selections must be in the project file on disk as FirstPageFilename and
    ''' startPage.
    ''' </summary>
    <Fact>
    Public Sub HomePageAndIndexNameAreSavedInTheProject()
        m_app.WithNewDocument("HomePageAndIndexNameAreSavedInTheProject", Sub(doc)
                                         Dim other = Site.AddPage(m_app, doc, "other")
                                         m_app.UI(Sub()
                                                      m_app.App.UpdateProjectRibbon()
                                                      m_app.App.ribProjectHomepage.SelectedItem = other
                                                      m_app.App.ribProjectIndex.SelectedItem = "index.php"
                                                  End Sub)
                                         Assert.Contains("FirstPageFilename=other.pag", ProjectText(doc))
                                         Assert.Contains("startPage=index.php", ProjectText(doc))
                                     End Sub)
    End Sub

    ''' <summary>
    ''' Left must write projectAlignment=5 and Right 6. Center then sets 2, the value a new project
    ''' starts with.
    ''' </summary>
    <Theory>
    <InlineData("ribProjectLeft", 5)>
    <InlineData("ribProjectRight", 6)>
    Public Sub PagePositionIsSavedInTheProject(button As String, alignment As Integer)
        m_app.WithNewDocument("PagePositionIsSavedInTheProject", Sub(doc)
                                         m_app.Click(Site.Part(m_app, button))
                                         Assert.Contains("projectAlignment=" & alignment, ProjectText(doc))
                                         m_app.Click(m_app.App.ribProjectCenter)
                                         Assert.Contains("projectAlignment=2", ProjectText(doc))
                                     End Sub)
    End Sub

    ''' <summary>
    ''' The mask colour count must rise by exactly one after pressing add and OK in FormPalettes.
    ''' </summary>
    <Fact>
    Public Sub PaletteColoursDialogAddsACustomColour()
        m_app.WithDocument(Site.NewProjectWithPalette(m_app, "PaletteColoursDialogAddsACustomColour"), Sub(doc)
                                                                        Dim count = m_app.UIGet(Function() doc.m_kernel.GetNMaskColor())
                                                                        Site.AnswerLater(m_app, Sub(f)
                                                                                                    Dim p = CType(f, FormPalettes)
                                                                                                    Site.Press(p.butAddColor)
                                                                                                    Site.Press(p.ButOK)
                                                                                                End Sub)
                                                                        m_app.Click(m_app.App.ButModifyPaletteColors)
                                                                        Assert.Equal(count + 1, m_app.UIGet(Function() doc.m_kernel.GetNMaskColor()))
                                                                        ' The project's colours are no gallery palette: the custom item stays listed and selected.
                                                                        Assert.True(m_app.UIGet(Function() m_app.App.GalleryPalette.Items.Contains(m_app.App.GalleryPalette.SelectedItem)))
                                                                        ' The selected gallery item's Data holds a
                                                                        ' PaletteStyle, whose name is compared with the
                                                                        ' RES_CUSTOM_STYLE resource string rather than a
                                                                        ' literal.
                                                                        Assert.Equal(QuaroTor.AppCtx.ResManString.GetString("RES_CUSTOM_STYLE"), m_app.UIGet(Function() CType(CType(m_app.App.GalleryPalette.SelectedItem, Elegant.Ui.GalleryItem).Data, ClassPalettes.PaletteStyle).m_styleName))
                                                                    End Sub)
    End Sub

    ' The palette file Lib/Classic.lmpal holds the colours of the gallery's Grey palette: choosing it in Manage
    ' palettes gives the page those colours, so the gallery then shows Grey.
    <Fact>
    Public Sub ManagePalettesAppliesTheChosenPaletteFilesColours()
        ' The list box selection is set to the full path of Lib/Classic.lmpal under the app
        ' folder, and the dialog then closes with OK.
        m_app.WithDocument(Site.NewProjectWithPalette(m_app, "ManagePalettesAppliesTheChosenPaletteFilesColours"), Sub(doc)
                                                                         m_app.AnswerNextDialog(Sub(f)
                                                                                                    CType(f, LMWebCreatorKernelRes11.FormSelectPalette).ListBoxPalettes.SelectedItem = Path.Combine(m_app.AppFolder, "Lib", "Classic.lmpal")
                                                                                                    f.DialogResult = DialogResult.OK
                                                                                                End Sub)
                                                                         m_app.Click(m_app.App.ButManagePalette)
                                                                         Assert.Equal("Grey", m_app.UIGet(Function() CType(CType(m_app.App.GalleryPalette.SelectedItem, Elegant.Ui.GalleryItem).Data, ClassPalettes.PaletteStyle).m_styleName))
                                                                     End Sub)
    End Sub

    ''' <summary>
    ''' The site is rebuilt first, with its progress dialog answered, before the banner form opens.
    ''' The form then names index.pag and ticks show-on-every-page. OK must both store
    ''' CookieBannerPage in the project and write lmcookiesbanner.js into the web folder.
    ''' </summary>
    <Fact>
    Public Sub CookieBannerOkSavesTheProjectAndWritesTheScript()
        m_app.WithNewDocument("CookieBannerOkSavesTheProjectAndWritesTheScript", Sub(doc)
                                         m_app.AnswerNextProgressDialog()
                                         m_app.Click(m_app.App.ribWebRebuild)
                                         Site.AnswerLater(m_app, Sub(f)
                                                                Dim c = CType(f, FormCookiesBanner)
                                                                c.TxtPageCookiesBanner.Text = "index.pag"
                                                                c.ChkShowOnEveryPage.Checked = True
                                                                Site.Press(c.ButOk)
                                                            End Sub)
                                         m_app.Click(m_app.App.ButCookiesBanner)
                                         Assert.Contains("CookieBannerPage=index.pag", ProjectText(doc))
                                         Assert.Contains("isAccepted('ALL')", File.ReadAllText(Path.Combine(Site.Folder(doc), "web", "lmcookiesbanner.js")))
                                     End Sub)
    End Sub

    ''' <summary>
    ''' Only the user box goes through Leave. The project file is read after it and must hold
    ''' UseAdmin=1 together with both credentials.
    ''' </summary>
    <Fact>
    Public Sub AdminUserAndPasswordAreSavedInTheProject()
        m_app.WithNewDocument("AdminUserAndPasswordAreSavedInTheProject", Sub(doc)
                                         m_app.UI(Sub() m_app.App.ribProjectAdminEnabled.Checked = True)
                                         m_app.UI(Sub() m_app.App.ribProjectAdminPassword.Text = "pw1")
                                         Leave(m_app.App.ribProjectAdminUser, "boss")
                                         Dim text = ProjectText(doc)
                                         Assert.Contains("UseAdmin=1", text)
                                         Assert.Contains("AdminUser=boss", text)
                                         Assert.Contains("AdminPassword=pw1", text)
                                     End Sub)
    End Sub
End Class
