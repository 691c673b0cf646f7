Imports System.Windows.Forms
Imports QuaroTor

<Collection(AppCollection.Name)>
Public Class WebToolsTests
    ''' <summary>
    ''' Holds the fixture directly, since these tests open their own documents through the fixture
    ''' rather than through an edit base class.
    ''' </summary>
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    Private Function Web(doc As LMWebCreatorKernelRes11.FormDocument, name As String) As String
        Return Path.Combine(Site.Folder(doc), "web", name)
    End Function

    <Fact>
    Public Sub MetaTagsAreKeptAndACharsetIsRefused()
        m_app.WithNewDocument("MetaTagsAreKeptAndACharsetIsRefused", Sub(doc)
                                         ' The handler is queued before the click that opens the
                                         ' dialog; the charset tag is refused through a nested
                                         ' message answered OK, after which the still-open dialog
                                         ' is cancelled so nothing is stored.
                                         Site.AnswerLater(m_app, Sub(f)
                                                                     Dim m = CType(f, FormMetatags)
                                                                     m.TxtPrjMetagtags.Text = "<meta charset=""x"">"
                                                                     Using Site.AnswerNested(m, DialogResult.OK)
                                                                         Site.Press(m.ButOK)
                                                                     End Using
                                                                     m.DialogResult = DialogResult.Cancel
                                                                 End Sub)
                                         m_app.Click(m_app.App.ribWebMetatags)
                                         ' The most recent nested message must contain the charset
                                         ' refusal text, and the project tags stay empty.
                                         Assert.Contains(QuaroTor.AppCtx.ResManString.GetString("RES_META_CHARSET"), Site.Nested.Last())
                                         Assert.Equal("", doc.Context.Project.MetaTags)

                                         ' Second round: a tag without a charset is accepted and
                                         ' stored on the project verbatim.
                                         Site.AnswerLater(m_app, Sub(f)
                                                                     Dim m = CType(f, FormMetatags)
                                                                     m.TxtPrjMetagtags.Text = "<meta name=""author"" content=""me"">"
                                                                     Site.Press(m.ButOK)
                                                                 End Sub)
                                         m_app.Click(m_app.App.ribWebMetatags)
                                         Assert.Equal("<meta name=""author"" content=""me"">", doc.Context.Project.MetaTags)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub HeadingsAreKeptOnThePage()
        m_app.WithNewDocument("HeadingsAreKeptOnThePage", Sub(doc)
                                         ' The dialog's first text box takes the text of the
                                         ' level-1 heading, which the page then returns through
                                         ' GetTagHn(1), read on the UI thread.
                                         m_app.AnswerNextDialog(Sub(f)
                                                                    f.Controls.OfType(Of TextBox)().First().Text = "Main title"
                                                                    Site.Press(f.AcceptButton)
                                                                End Sub)
                                         m_app.Click(m_app.App.ribWebHeaders)
                                         Assert.Equal("Main title", m_app.UIGet(Function() doc.m_kernel.Page.GetTagHn(1)))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub GoogleAnalyticsCodesAreKept()
        m_app.WithNewDocument("GoogleAnalyticsCodesAreKept", Sub(doc)
                                         ' The dialog carries two codes: the first is stored on
                                         ' the project, the second on the current page.
                                         Site.AnswerLater(m_app, Sub(f)
                                                                     Dim g = CType(f, FormGoogleAnalytics)
                                                                     g.TxtPrjGoogleAnalytics.Text = "<script>site</script>"
                                                                     g.TxtPageGoogleAnalytics.Text = "<script>page</script>"
                                                                     Site.Press(g.ButOK)
                                                                 End Sub)
                                         m_app.Click(m_app.App.ribWebGoogleAnalytics)
                                         Assert.Equal("<script>site</script>", doc.Context.Project.GoogleAnalytics)
                                         Assert.Equal("<script>page</script>", m_app.UIGet(Function() doc.m_kernel.Page.GoogleAnalytics))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub SitemapListsThePagesUnderTheSiteAddress()
        m_app.WithNewDocument("SitemapListsThePagesUnderTheSiteAddress", Sub(doc)
                                         Site.AddPage(m_app, doc, "other")
                                         m_app.Click(m_app.App.ribObjText)
                                         ' The progress dialog's answer is queued before the
                                         ' rebuild click that shows it.
                                         m_app.AnswerNextProgressDialog()
                                         m_app.Click(m_app.App.ribWebRebuild)
                                         Site.AnswerLater(m_app, Sub(f)
                                                                     Dim s = CType(f, FormSiteMap)
                                                                     s.TextWebSite.Text = "https://example.org"
                                                                     ' Setting Text raises no validation, so the
                                                                     ' protected OnValidating is invoked by reflection to
                                                                     ' run the form's check on the address before OK is
                                                                     ' pressed.
                                                                     GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.TextWebSite, {New System.ComponentModel.CancelEventArgs()})
                                                                     Site.Press(s.ButOk)
                                                                 End Sub)
                                         m_app.Click(m_app.App.ribWebSitemap)
                                         Dim xml = File.ReadAllText(Web(doc, "sitemap.xml"))
                                         ' The sitemap must list the site address with a trailing
                                         ' slash and the added page.
                                         Assert.Contains("https://example.org/", xml)
                                         Assert.Contains("other.html", xml)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub MinifyShrinksStyleSheetsAndScripts()
        m_app.WithNewDocument("MinifyShrinksStyleSheetsAndScripts", Sub(doc)
                                         ' No rebuild runs in this test, so the web folder is
                                         ' created here for the two source files.
                                         Directory.CreateDirectory(Web(doc, ""))
                                         ' Both sources hold comments and doubled spaces; the
                                         ' script also holds a string literal with two spaces that
                                         ' must survive minifying unchanged.
                                         Dim css = "/* note */" & vbLf & "body  {" & vbLf & "  color : red;" & vbLf & "}" & vbLf
                                         Dim js = "// note" & vbLf & "var  a = 1 ;" & vbLf & "/* block */ var b = ""x  y"";" & vbLf
                                         File.WriteAllText(Web(doc, "site.css"), css)
                                         File.WriteAllText(Web(doc, "site.js"), js)
                                         m_app.Click(Site.Part(m_app, "ribWebMinify"))
                                         Dim css2 = File.ReadAllText(Web(doc, "site.css"))
                                         Dim js2 = File.ReadAllText(Web(doc, "site.js"))
                                         Assert.True(css2.Length < css.Length AndAlso js2.Length < js.Length)
                                         Assert.DoesNotContain("note", css2 & js2)
                                         Assert.Contains("""x  y""", js2)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub UnusedWebFilesAreListedAndTheSelectedDeleted()
        m_app.WithNewDocument("UnusedWebFilesAreListedAndTheSelectedDeleted", Sub(doc)
                                         ' A rebuild first produces index.html, so the scan has
                                         ' used files to keep beside the planted unused.png.
                                         m_app.Click(m_app.App.ribObjText)
                                         m_app.AnswerNextProgressDialog()
                                         m_app.Click(m_app.App.ribWebRebuild)
                                         Dim unused = Web(doc, "unused.png")
                                         File.WriteAllText(unused, "x")
                                         Dim listed As New List(Of String)
                                         Site.AnswerLater(m_app, Sub(f)
                                                                     Dim o = CType(f, FormSiteOptimizationNew)
                                                                     ' Pumps messages every 20 ms until the status label
                                                                     ' matches the finished text or 20 seconds pass,
                                                                     ' since the list is only complete once the scan
                                                                     ' ends.
                                                                     Dim until = Date.UtcNow.AddSeconds(20)
                                                                     While o.TInfo.Text <> o.TTerminated.Text AndAlso Date.UtcNow < until
                                                                         Application.DoEvents()
                                                                         Threading.Thread.Sleep(20)
                                                                     End While
                                                                     ' Every listed item is recorded and only unused.png
                                                                     ' is checked, so the delete should remove that file
                                                                     ' alone.
                                                                     For i = 0 To o.CheckedListBox1.Items.Count - 1
                                                                         listed.Add(o.CheckedListBox1.Items(i).ToString())
                                                                         o.CheckedListBox1.SetItemChecked(i, o.CheckedListBox1.Items(i).ToString().EndsWith("unused.png"))
                                                                     Next
                                                                     Site.Press(o.ButDelete)
                                                                     Site.Press(o.ButClose)
                                                                 End Sub)
                                         m_app.Click(m_app.App.ribWebOptimize)
                                         Assert.Contains(listed, Function(s) s.EndsWith("unused.png"))
                                         Assert.False(File.Exists(unused))
                                         ' index.html surviving shows that files still in use are
                                         ' not deleted.
                                         Assert.True(File.Exists(Web(doc, "index.html")))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub RebuildRegeneratesEveryPage()
        m_app.WithNewDocument("RebuildRegeneratesEveryPage", Sub(doc)
                                         ' With a second page added, the rebuild must write both
                                         ' index.html and other.html.
                                         Site.AddPage(m_app, doc, "other")
                                         m_app.Click(m_app.App.ribObjText)
                                         m_app.AnswerNextProgressDialog()
                                         m_app.Click(m_app.App.ribWebRebuild)
                                         Assert.True(File.Exists(Web(doc, "index.html")))
                                         Assert.True(File.Exists(Web(doc, "other.html")))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub UploadCopiesTheSiteToTheChosenFolder()
        ' Opens the document itself rather than through WithNewDocument, so it closes documents in
        ' Finally and checks Errors afterwards.
        Dim doc = m_app.OpenNewEditableDocument("UploadCopiesTheSiteToTheChosenFolder")
        ' A GUID in "N" format (32 hex digits, no hyphens) gives each run its own target folder
        ' under the fixture root.
        Dim target = Path.Combine(m_app.Root, "server_" & Guid.NewGuid().ToString("N"))
        Try
            m_app.Click(m_app.App.ribObjText)
            ' The first dialog receives the target folder in its first text box; the second dialog
            ' is answered OK.
            m_app.AnswerNextDialog(Sub(f)
                                       f.Controls.OfType(Of TextBox)().First().Text = target
                                       f.DialogResult = DialogResult.OK
                                   End Sub)
            m_app.AnswerNextDialog(DialogResult.OK)
            m_app.Click(m_app.App.ribWebUpload)
            Assert.True(File.Exists(Path.Combine(target, "index.html")))
        Finally
            m_app.CloseDocuments()
        End Try
        ' Errors are checked after closing, so anything raised while closing counts too.
        Assert.Empty(m_app.Errors)
    End Sub

    <Fact>
    Public Sub PreviewBrowsersAreAddedEditedAndRemoved()
        ' An empty file is enough here, since the browser entry only records its path.
        Dim exe = Path.Combine(m_app.Root, "firefox.exe")
        File.WriteAllText(exe, "")
        m_app.AnswerNextDialog(Sub(f)
                                   Dim b = CType(f, FormBrowser)
                                   b.txtBrowserName.Text = "Fox"
                                   b.txtFilename.Text = exe
                                   b.DialogResult = DialogResult.OK
                               End Sub)
        m_app.Click(m_app.App.ribWebAddBrowser)
        ' Browsers are kept in the "Pref.Browsers" setting as "name|path" entries.
        Assert.Contains("Fox|" & exe, LMHypAppWRP11.LMSettings.GetValue("Pref.Browsers", ""))

        m_app.AnswerNextDialog(Sub(f)
                                   CType(f, FormBrowser).txtBrowserName.Text = "Fox2"
                                   f.DialogResult = DialogResult.OK
                               End Sub)
        ' The browser just added is taken to be the last item of the edit popup; renaming it must
        ' rewrite its entry.
        m_app.Click(m_app.UIGet(Function() m_app.App.ribWebEditBrowser.Popup.Items.OfType(Of Control).Last()))
        Assert.Contains("Fox2|" & exe, LMHypAppWRP11.LMSettings.GetValue("Pref.Browsers", ""))

        ' Removing the last popup item must drop the path from the setting altogether.
        m_app.Click(m_app.UIGet(Function() m_app.App.ribWebRemoveBrowser.Popup.Items.OfType(Of Control).Last()))
        Assert.DoesNotContain(exe, LMHypAppWRP11.LMSettings.GetValue("Pref.Browsers", ""))
        Assert.Empty(m_app.Errors)
    End Sub
End Class
