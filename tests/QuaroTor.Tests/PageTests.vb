Imports System.Windows.Forms
Imports QuaroTor

''' <summary>Shared steps of the page, project-settings, web-tools and panel tests.</summary>
Friend NotInheritable Class Site
    ''' <summary>Copies the open project's index.pag to name.pag and lets the program list it.</summary>
    Shared Function AddPage(app As AppFixture, doc As LMWebCreatorKernelRes11.FormDocument, name As String) As String
        ' Copying index.pag gives a page the program can read without building one; File.Copy does
        ' not overwrite, so adding the same name twice to one project throws.
        Dim folder As String = Path.GetDirectoryName(doc.Context.Project.Filename)
        Dim pag As String = Path.Combine(folder, name & ".pag")
        File.Copy(Path.Combine(folder, "index.pag"), pag)
        ' Both refreshes run in one UI call, the document's page list first and then the ribbon's,
        ' so a test can switch to or select the new page right after this returns.
        app.UI(Sub()
                   doc.UpdateListPages()
                   app.App.UpdateRibPages()
               End Sub)
        Return pag
    End Function

    Shared Function Folder(doc As LMWebCreatorKernelRes11.FormDocument) As String
        ' The folder of the project file is where the .pag files, the web folder and the
        ' thumbnails sit in these tests.
        Return Path.GetDirectoryName(doc.Context.Project.Filename)
    End Function

    Shared Function CurrentPage(app As AppFixture, doc As LMWebCreatorKernelRes11.FormDocument) As String
        ' Only the file name is returned, so tests compare with "index.pag" whatever folder the
        ' fixture created.
        Return app.UIGet(Function() Path.GetFileName(doc.m_kernel.GetCurrentPageFilename()))
    End Function

    Shared Function NewProjectWithPalette(app As AppFixture, name As String) As String
        ' Ten [mask] sections are appended with LF line ends; for i = 1 the line is
        ' "color=20,100,50,0,Color1", and for i = 10 it is "color=200,100,50,0,Color10".
        Dim lwc = app.NewProjectFile(name)
        For i = 1 To 10
            File.AppendAllText(lwc, "[mask]" & vbLf & "color=" & (i * 20) & ",100,50,0,Color" & i & vbLf)
        Next
        Return lwc
    End Function

    ''' <summary>Answers the next dialog on the UI thread once it is activated, as the window manager does, outside the
    ''' fixture's answering tick, so that the answer may open further dialogs (answered through AnswerNested).</summary>
    Shared Sub AnswerLater(app As AppFixture, answer As Action(Of Form))
        ' BeginInvoke queues the answer on the dialog's own thread, so it runs after
        ' AnswerNextDialog's callback has returned; OnActivated is raised by hand first, because a
        ' dialog shown during a test may never get a real activation.
        app.AnswerNextDialog(Sub(f) f.BeginInvoke(New Action(Sub()
                                                                 Activate(f)
                                                                 answer(f)
                                                             End Sub)))
    End Sub

    ''' <summary>Texts of the dialogs AnswerNested answered.</summary>
    Friend Shared ReadOnly Nested As New List(Of String)

    ''' <summary>From inside an AnswerLater answer: the next modal dialog opened over owner gets result, until the
    ''' returned timer is disposed.</summary>
    Shared Function AnswerNested(owner As Form, result As DialogResult) As Timer
        ' This is the Windows Forms timer, so its ticks run on the UI thread and keep firing while
        ' the nested dialog's modal loop pumps messages.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The owner, modeless or hidden forms, dialogs that already have a
                               ' result, and the unhandled-exception window are all skipped, so an
                               ' error report is never dismissed as if it were the expected
                               ' dialog.
                               Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x IsNot owner AndAlso x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None AndAlso Not TypeOf x Is FormUnhandledException)
                               If d Is Nothing Then Return
                               ' The timer is stopped before the result is set, so each timer
                               ' answers at most one dialog; disposing it (the Using blocks) ends
                               ' the polling if no dialog ever came.
                               t.Stop()
                               ' The text is recorded before the dialog closes, so tests can check
                               ' which message was shown.
                               Nested.Add(AppFixture.TextOf(d))
                               ' Setting DialogResult on a modal form closes it, and ShowDialog
                               ' returns result to the code that opened it.
                               d.DialogResult = result
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Clicks c on the UI thread as AppFixture.Click does, whether or not its window has the focus.</summary>
    Shared Sub Press(c As Object)
        ' Control's protected OnClick is called through reflection, which raises Click without the
        ' mouse or the focus; c must be a Control, or Invoke throws.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>A control of the main window by its name, private ones too.</summary>
    Shared Function Part(app As AppFixture, name As String) As Control
        ' If FormApp has no property called name, GetProperty returns Nothing and this line
        ' throws; a property that is not a Control fails the CType.
        Return CType(GetType(FormApp).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(app.App), Control)
    End Function

    Shared Sub Activate(f As Form)
        ' This raises Activated on f without the window manager moving the focus, which
        ' AnswerLater needs before it answers.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
    End Sub
End Class

<Collection(AppCollection.Name)>
Public Class PageTests
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    <Fact>
    Public Sub SwitchToPageWarnsOfAMissingFile()
        m_app.WithNewDocument("SwitchToPageWarnsOfAMissingFile", Sub(doc)
                                         ' The answer is queued before the switch because the
                                         ' missing-file warning is modal and would otherwise block
                                         ' the UI call.
                                         m_app.AnswerNextDialog(DialogResult.OK)
                                         m_app.UI(Sub() m_app.App.SwitchToPage(Path.Combine(Site.Folder(doc), "gone.pag")))
                                         ' After the warning the document must still show the page
                                         ' it had, not an empty or half-loaded one.
                                         Assert.Equal("index.pag", Site.CurrentPage(m_app, doc))
                                         Assert.Contains(QuaroTor.AppCtx.ResManString.GetString("RES_PAGE_NOT_FOUND"), m_app.Answered.Last())
                                     End Sub)
    End Sub

    <Fact>
    Public Sub SwitchToPageStaysWhenThePageCannotBeSaved()
        Dim doc = m_app.OpenNewEditableDocument("SwitchToPageStaysWhenThePageCannotBeSaved")
        Try
            Dim other = Site.AddPage(m_app, doc, "other")
            ' The text object gives index.pag a change, so leaving it means saving it first.
            m_app.Click(m_app.App.ribObjText)
            Dim index = Path.Combine(Site.Folder(doc), "index.pag")
            ' Deleting index.pag and putting a directory of the same name in its place makes
            ' writing the page fail, which is the case under test.
            File.Delete(index)
            Directory.CreateDirectory(index)
            m_app.UI(Sub() m_app.App.SwitchToPage(other))
            ' The failed save must cancel the switch, leaving index.pag as the current page rather
            ' than other.pag.
            Assert.Equal("index.pag", Site.CurrentPage(m_app, doc))
            Directory.Delete(index)
        Finally
            m_app.CloseDocuments()
        End Try
    End Sub

    <Fact>
    Public Sub ManagePagesDialogDeletesThePageAndItsWebFiles()
        m_app.WithNewDocument("ManagePagesDialogDeletesThePageAndItsWebFiles", Sub(doc)
                                         Dim other = Site.AddPage(m_app, doc, "other")
                                         ' The text object gives the rebuild content, and the
                                         ' progress dialog's answer is queued before
                                         ' ribWebRebuild, whose progress window would otherwise
                                         ' wait.
                                         m_app.Click(m_app.App.ribObjText)
                                         m_app.AnswerNextProgressDialog()
                                         m_app.Click(m_app.App.ribWebRebuild)
                                         ' Each page is rebuilt into web/<name>.html, so other.pag
                                         ' yields other.html, which the page dialog must remove
                                         ' along with the .pag.
                                         Dim html = Path.Combine(Site.Folder(doc), "web", "other.html")
                                         Assert.True(File.Exists(html))
                                         Site.AnswerLater(m_app, Sub(f)
                                                                Dim p = CType(f, FormPages2)
                                                                For Each i As ListViewItem In p.ListViewPages.Items
                                                                    ' Only "other" is selected and every other item is
                                                                    ' deselected, so index.pag can never be deleted by
                                                                    ' mistake.
                                                                    i.Selected = i.Text.StartsWith("other")
                                                                Next
                                                                ' The delete confirmation opens inside Press, so
                                                                ' AnswerNested answers it with Yes while Press is
                                                                ' still running, and disposing the timer stops the
                                                                ' polling.
                                                                Using Site.AnswerNested(p, DialogResult.Yes)
                                                                    Site.Press(p.butDeletePage)
                                                                End Using
                                                                ' The manage dialog is closed only after the delete,
                                                                ' so Click returns and the file checks below see the
                                                                ' result.
                                                                p.DialogResult = DialogResult.OK
                                                            End Sub)
                                         m_app.Click(m_app.App.ButtonManagePage)
                                         Assert.False(File.Exists(other))
                                         Assert.False(File.Exists(html))
                                         ' Deleting one page must leave the main page's file in
                                         ' place.
                                         Assert.True(File.Exists(Path.Combine(Site.Folder(doc), "index.pag")))
                                     End Sub)
    End Sub

    ' A thumbnail of another size than 250 x 250 is fitted into the dialog's preview.
    <Fact>
    Public Sub ManagePagesDialogShowsThePagesThumbnail()
        Dim project = m_app.NewProjectFile("ManagePagesDialogShowsThePagesThumbnail")
        ' A 100 x 100 red image is saved as ~tn_index.png next to the project before it is opened,
        ' so the dialog finds it as index's thumbnail.
        Using red As New Drawing.Bitmap(100, 100)
            Using g = Drawing.Graphics.FromImage(red)
                g.Clear(Drawing.Color.Red)
            End Using
            red.Save(Path.Combine(Path.GetDirectoryName(project), "~tn_index.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        ' centre is written inside the posted answer and read only after Click returns, by which
        ' time the dialog has closed.
        Dim centre As Drawing.Color
        m_app.WithDocument(project, Sub(doc)
                                        Site.AnswerLater(m_app, Sub(f)
                                                                    Dim p = CType(f, FormPages2)
                                                                    ' Preview is switched on before the image list is
                                                                    ' read, so Images(0) holds the page's thumbnail.
                                                                    p.CheckPreview.Checked = True
                                                                    Dim image = CType(p.ImageListPages.Images(0), Drawing.Bitmap)
                                                                    ' Integer division picks the middle pixel, for
                                                                    ' example (125, 125) in a 250-wide entry; it is red
                                                                    ' only if the smaller thumbnail is fitted over the
                                                                    ' middle of the preview.
                                                                    centre = image.GetPixel(image.Width \ 2, image.Height \ 2)
                                                                    p.DialogResult = DialogResult.OK
                                                                End Sub)
                                        m_app.Click(m_app.App.ButtonManagePage)
                                        Assert.Equal(Drawing.Color.Red.ToArgb(), centre.ToArgb())
                                    End Sub)
    End Sub

    Private Sub SelectPanelPage(name As String)
        ' Items hold full paths, so the match is on the file name; First throws if no page has
        ' that name.
        Dim list = m_app.App.m_FormBarPages.ListBoxPages
        m_app.UI(Sub()
                     ' The selection is cleared first, so only the named page ends up selected.
                     list.ClearSelected()
                     list.SelectedItem = list.Items.Cast(Of String).First(Function(s) Path.GetFileName(s) = name)
                 End Sub)
    End Sub

    Private Sub LeaveRenameBox(text As String)
        Dim box = m_app.App.m_FormBarPages.TextBox1
        m_app.UI(Sub()
                     box.Text = text
                     ' Raising LostFocus through reflection commits the inline rename box without
                     ' moving the real focus, which is what these tests need to finish a rename.
                     GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
                 End Sub)
    End Sub

    <Theory>
    <InlineData("a*b", "RES_RENPAG_INVALIDCHARS")>
    <InlineData("end.", "RES_RENPAG_INVALIDCHARS")>
    <InlineData("x.pag", "RES_RENPAG_PAGEXT")>
    <InlineData("index", "RES_RENPAG_EXISTS")>
    Public Sub PagesPanelRenameRefusesBadNames(name As String, message As String)
        m_app.WithNewDocument("PagesPanelRenameRefusesBadNames", Sub(doc)
                                          Dim other = Site.AddPage(m_app, doc, "other")
                                          SelectPanelPage("other.pag")
                                          m_app.Click(m_app.App.m_FormBarPages.butRenamePage)
                                          ' The refusal message is modal and appears when the box
                                          ' loses focus, so the answer is queued after the rename
                                          ' click and before LeaveRenameBox.
                                          m_app.AnswerNextDialog(DialogResult.OK)
                                          LeaveRenameBox(name)
                                          Assert.Contains(QuaroTor.AppCtx.ResManString.GetString(message), m_app.Answered.Last())
                                          ' A refused name must leave other.pag on disk,
                                          ' unrenamed.
                                          Assert.True(File.Exists(other))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub PagesPanelRenamesInline()
        m_app.WithNewDocument("PagesPanelRenamesInline", Sub(doc)
                                         Dim other = Site.AddPage(m_app, doc, "other")
                                         SelectPanelPage("other.pag")
                                         m_app.Click(m_app.App.m_FormBarPages.butRenamePage)
                                         ' Only the bare name is typed, and the panel adds the
                                         ' extension, so "renamed" becomes renamed.pag.
                                         LeaveRenameBox("renamed")
                                         Assert.False(File.Exists(other))
                                         Assert.True(File.Exists(Path.Combine(Site.Folder(doc), "renamed.pag")))
                                         ' The list's selection follows the renamed page instead
                                         ' of being lost.
                                         Assert.EndsWith("renamed.pag", m_app.UIGet(Function() CStr(m_app.App.m_FormBarPages.ListBoxPages.SelectedItem)))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub PagesPanelDeletesOnlyAfterConfirmation()
        m_app.WithNewDocument("PagesPanelDeletesOnlyAfterConfirmation", Sub(doc)
                                          Dim other = Site.AddPage(m_app, doc, "other")
                                          SelectPanelPage("other.pag")
                                          ' No is answered first, to prove the file survives a
                                          ' refusal; the same button is then confirmed with Yes.
                                          m_app.AnswerNextDialog(DialogResult.No)
                                          m_app.Click(m_app.App.m_FormBarPages.butDeletePage)
                                          Assert.True(File.Exists(other))
                                          m_app.AnswerNextDialog(DialogResult.Yes)
                                          m_app.Click(m_app.App.m_FormBarPages.butDeletePage)
                                          Assert.False(File.Exists(other))
                                          ' After the selected page is deleted, the document falls
                                          ' back to index.pag.
                                          Assert.Equal("index.pag", Site.CurrentPage(m_app, doc))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub PagesPanelFindNextSelectsTheMatchingPageAndWrapsFromTheLast()
        Dim doc = m_app.OpenNewEditableDocument("PagesPanelFindNextSelectsTheMatchingPageAndWrapsFromTheLast")
        Try
            Site.AddPage(m_app, doc, "contact")
            Site.AddPage(m_app, doc, "zebra")
            Dim panel = m_app.App.m_FormBarPages
            ' "ZEB" in capitals matching zebra.pag shows the search ignores case.
            m_app.UI(Sub() panel.txtFind.Text = "ZEB")
            m_app.Click(panel.butFindNext)
            Assert.EndsWith("zebra.pag", m_app.UIGet(Function() CStr(panel.ListBoxPages.SelectedItem)))
            ' From the last page the search wraps to the top, here to the first page.
            Dim first = m_app.UIGet(Function()
                                        panel.ListBoxPages.ClearSelected()
                                        ' Starting from the last item and searching for the first
                                        ' item's own name means the only match left lies back at
                                        ' the top.
                                        panel.ListBoxPages.SelectedIndex = panel.ListBoxPages.Items.Count - 1
                                        panel.txtFind.Text = Path.GetFileNameWithoutExtension(CStr(panel.ListBoxPages.Items(0)))
                                        Return CStr(panel.ListBoxPages.Items(0))
                                    End Function)
            m_app.Click(panel.butFindNext)
            Assert.Equal(first, m_app.UIGet(Function() CStr(panel.ListBoxPages.SelectedItem)))
            ' Only the file names are searched, not the project's folder ("projects" is in every page's path).
            m_app.UI(Sub() panel.txtFind.Text = "projects")
            ' A text found only in the folder part must not move the selection, so it stays on
            ' first.
            m_app.Click(panel.butFindNext)
            Assert.Equal(first, m_app.UIGet(Function() CStr(panel.ListBoxPages.SelectedItem)))
        Finally
            m_app.CloseDocuments()
        End Try
    End Sub

    <Theory>
    <InlineData("var a = 1;" & vbCrLf & "var b = ;", False)>
    <InlineData("var a = 1;" & vbCrLf & "function f() { return a; }", True)>
    Public Sub CustomCodeIsCheckedWithJintBeforeItIsSaved(code As String, valid As Boolean)
        m_app.WithNewDocument("CustomCodeIsCheckedWithJintBeforeItIsSaved", Sub(doc)
                                         ' Nested is shared and static, so the count is taken
                                         ' before this test and compared by difference.
                                         Dim before = Site.Nested.Count
                                         Site.AnswerLater(m_app, Sub(f)
                                                                     Dim c = CType(f, FormEditCode)
                                                                     c.TextLMDOM.Text = code
                                                                     ' An invalid script raises an error message inside
                                                                     ' Press, answered OK through AnswerNested; a valid
                                                                     ' one closes the dialog with no message.
                                                                     Using Site.AnswerNested(c, DialogResult.OK)
                                                                         Site.Press(c.ButOk)
                                                                     End Using
                                                                     ' The dialog is still open only when the code was
                                                                     ' refused, and Cancel then closes it without saving.
                                                                     If c.Visible Then c.DialogResult = DialogResult.Cancel
                                                                 End Sub)
                                         m_app.Click(m_app.App.ribHomeCustomCode)
                                         ' A refused script must leave the document's LMScript as
                                         ' the new document's empty value, while a valid one is
                                         ' stored exactly as typed.
                                         Assert.Equal(If(valid, code, ""), m_app.UIGet(Function() doc.m_kernel.LMScript))
                                         If Not valid Then Assert.Contains(QuaroTor.AppCtx.ResManString.GetString("RES_JS_ERROR"), Site.Nested.Last())
                                         ' Exactly one message is expected for invalid code and
                                         ' none for valid code.
                                         Assert.Equal(If(valid, before, before + 1), Site.Nested.Count)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub PageWeightListsThePageAndItsFiles()
        m_app.WithNewDocument("PageWeightListsThePageAndItsFiles", Sub(doc)
                                         ' A text object gives the page content, so the weight
                                         ' dialog has files to list.
                                         m_app.Click(m_app.App.ribObjText)
                                         Dim files As New List(Of String)
                                         Dim size As String = Nothing
                                         m_app.AnswerNextDialog(Sub(f)
                                                                    Dim w = CType(f, FormDownloadTime)
                                                                    ' The list and size are copied inside the answer,
                                                                    ' because the dialog is closed right after by
                                                                    ' pressing ButClose.
                                                                    files.AddRange(w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                                    size = w.lblPageSize.Text
                                                                    Site.Press(w.ButClose)
                                                                End Sub)
                                         m_app.Click(m_app.App.ribHomePageWeight)
                                         Assert.Contains("index.html", files)
                                         ' The size label is read from the dialog and must end
                                         ' with the localized kilobyte unit.
                                         Assert.EndsWith(QuaroTor.AppCtx.ResManString.GetString("RES_KB"), size)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub PagePropertiesSetTheTitle()
        m_app.WithNewDocument("PagePropertiesSetTheTitle", Sub(doc)
                                         m_app.AnswerNextDialog(Sub(f)
                                                                    ' Only the form's own Controls are searched, not
                                                                    ' nested containers, and the first TextBox found
                                                                    ' there takes the title.
                                                                    f.Controls.OfType(Of TextBox)().First().Text = "Welcome"
                                                                    Site.Press(f.AcceptButton)
                                                                End Sub)
                                         m_app.Click(m_app.App.ButPageProperties)
                                         Assert.Equal("Welcome", m_app.UIGet(Function() doc.m_kernel.Page.CaptionTitle))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub PagePasswordIsKeptOnThePage()
        m_app.WithNewDocument("PagePasswordIsKeptOnThePage", Sub(doc)
                                         m_app.AnswerNextDialog(Sub(f)
                                                                    ' Every top-level TextBox gets the same text, so any
                                                                    ' fields that must agree with each other do.
                                                                    For Each t In f.Controls.OfType(Of TextBox)()
                                                                        t.Text = "secret"
                                                                    Next
                                                                    Site.Press(f.AcceptButton)
                                                                End Sub)
                                         m_app.Click(m_app.App.ButPassword)
                                         Assert.Equal("secret", m_app.UIGet(Function() doc.m_kernel.Page.PagePassword))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub DeviceDetectionKeepsTheMobilePage()
        m_app.WithNewDocument("DeviceDetectionKeepsTheMobilePage", Sub(doc)
                                         m_app.AnswerNextDialog(Sub(f)
                                                                    ' The first top-level TextBox takes the redirect
                                                                    ' target, which the page must keep as
                                                                    ' MobileRedirect.
                                                                    f.Controls.OfType(Of TextBox)().First().Text = "mobile.html"
                                                                    Site.Press(f.AcceptButton)
                                                                End Sub)
                                         m_app.Click(m_app.App.ButDeviceDetection)
                                         Assert.Equal("mobile.html", m_app.UIGet(Function() doc.m_kernel.Page.MobileRedirect))
                                     End Sub)
    End Sub
End Class
