Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Windows.Forms
Imports QuaroTor

' The backstage's project commands (new, open, save as, close, print, new page), converting and
' repairing projects on open, auto-save and the backup placeholder.
<Collection(AppCollection.Name)>
Public Class ProjectFileTests
    ''' <summary>
    ''' Covers both public and non-public instance members, so the reflection lookups below can
    ''' reach FormApp's members and Timer's protected OnTick.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    ''' <summary>
    ''' The collection fixture gives every test in the collection the same running app. For that
    ''' reason each test closes its documents in Finally, so the next test starts with none open.
    ''' </summary>
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    ''' <summary>
    ''' Returns the open document's project file name. When no document is open the ?. operator
    ''' yields Nothing, which the tests use to assert that an open was refused.
    ''' </summary>
    Private Function OpenProject() As String
        Return m_app.UIGet(Function() m_app.App.FormDocument?.Context.Project.Filename)
    End Function

    ''' <summary>
    ''' Reads a FormApp property by name and casts it to T. GetProperty returns Nothing for an
    ''' unknown name, so a misspelt name ends in a NullReferenceException rather than a clear
    ''' message.
    ''' </summary>
    Private Function Member(Of T)(name As String) As T
        Return CType(GetType(FormApp).GetProperty(name, Flags).GetValue(m_app.App), T)
    End Function

    ''' <summary>
    ''' Walks the whole tree under parent depth first. Each child comes first if it is a T, followed
    ''' by its own descendants, so the order follows the Controls collections. The parent itself is
    ''' never returned. The tests rely on this order (boxes(0), boxes(1), First) to pick the fields
    ''' of a dialog.
    ''' </summary>
    Private Shared Function Controls(Of T As Control)(parent As Control) As IEnumerable(Of T)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is T, {CType(c, T)}, Enumerable.Empty(Of T)()).Concat(Controls(Of T)(c)))
    End Function

    ''' <summary>
    ''' Registers the answer before OpenDocuments runs, because the prompt it answers is raised
    ''' during the open call itself.
    ''' </summary>
    Private Sub OpenWithPrompt(lwc As String, answer As DialogResult)
        m_app.AnswerNextDialog(answer)
        m_app.UI(Sub() m_app.App.OpenDocuments({lwc}))
    End Sub

    ''' <summary>
    ''' Removes every Version= line and, unless version is Nothing, inserts one straight after the
    ''' [project] header. For example, "[project]","Version=X","A=1" becomes
    ''' "[project]","Version=10020013","A=1". With Nothing, the file is left with no version line at
    ''' all.
    ''' </summary>
    Private Shared Sub SetVersion(lwc As String, version As String)
        ' Version belongs to the [project] section, which [mask] sections may follow.
        File.WriteAllLines(lwc, File.ReadAllLines(lwc).Where(Function(l) Not l.StartsWith("Version=")).SelectMany(Function(l) If(l = "[project]" AndAlso version IsNot Nothing, {l, "Version=" & version}, {l})))
    End Sub

    ''' <summary>
    ''' The wizard's first text box takes the project name and the second the parent folder. The
    ''' project must then exist as folder\Fresh\Fresh.lwc with an index.pag page and
    ''' projectAlignment=2, the value the Center button writes, and the backstage must be closed.
    ''' </summary>
    <Fact>
    Public Sub NewProjectWizardCreatesAndOpensTheProject()
        ' A fresh Guid folder keeps repeated runs from meeting a project of the same name left by
        ' an earlier run.
        Dim folder As String = Path.Combine(m_app.Root, "new_" & Guid.NewGuid().ToString("N"))
        m_app.AnswerNextDialog(Sub(f)
                                   Dim boxes = Controls(Of TextBox)(f).ToList()
                                   boxes(0).Text = "Fresh"
                                   boxes(1).Text = folder
                                   f.DialogResult = DialogResult.OK
                               End Sub)
        m_app.Click(m_app.App.ribFileNewProject2)
        Dim lwc As String = Path.Combine(folder, "Fresh", "Fresh.lwc")
        ' CloseDocuments sits in Finally so the shared app is left without a document even when an
        ' assert fails.
        Try
            Assert.Equal(lwc, OpenProject())
            Assert.Contains("projectAlignment=2", File.ReadAllText(lwc))
            Assert.True(File.Exists(Path.Combine(folder, "Fresh", "index.pag")))
            Assert.False(m_app.UIGet(Function() m_app.App.BackstageView1.Visible))
        Finally
            m_app.CloseDocuments()
        End Try
        ' Errors is checked after Finally, so a failure raised while closing also fails the test.
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' Opening and closing the project puts it in the recent list. The test picks it there by the
    ''' full path kept in the item's Tag, while the item's visible Text is just the project name.
    ''' </summary>
    <Fact>
    Public Sub RecentProjectOpensFromTheBackstage()
        Dim lwc As String = m_app.NewProjectFile("Recent")
        m_app.UI(Sub() m_app.App.OpenDocuments({lwc}))
        m_app.CloseDocuments()
        m_app.UI(Sub()
                     m_app.App.ribFormApp.BackstageViewVisible = True
                     m_app.App.ribTabControlOpen.SelectedTabPage = m_app.App.ribTabPageRecent
                     Dim item As ListViewItem = m_app.App.ListViewRecent.Items.Cast(Of ListViewItem)().First(Function(i) CStr(i.Tag) = lwc)
                     item.Selected = True
                 End Sub)
        Try
            Assert.Equal("Recent", m_app.UIGet(Function() m_app.App.ListViewRecent.SelectedItems(0).Text))
            m_app.Click(m_app.App.ribButOpenOK)
            Assert.Equal(lwc, OpenProject())
            Assert.False(m_app.UIGet(Function() m_app.App.BackstageView1.Visible))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' The save dialog's editable combo box is its file name field. Save As puts the copy in a
    ''' folder named after the file, so target\Copy.lwc becomes target\Copy\Copy.lwc with its
    ''' index.pag beside it, and the copy becomes the open project.
    ''' </summary>
    <Fact>
    Public Sub SaveAsCopiesTheProjectIntoItsOwnFolderAndOpensTheCopy()
        Dim doc = m_app.OpenNewEditableDocument("Original")
        Dim target As String = Path.Combine(m_app.Root, "saveas_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(target)
        m_app.AnswerNextDialog(Sub(f)
                                   Controls(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Path.Combine(target, "Copy.lwc")
                                   ' The caption is compared with & removed, since a mnemonic
                                   ' marker may be part of the button text.
                                   Controls(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
                               End Sub)
        Try
            m_app.Click(m_app.App.ribFileSaveAs2)
            Dim copy As String = Path.Combine(target, "Copy", "Copy.lwc")
            Assert.Equal(copy, OpenProject())
            Assert.True(File.Exists(Path.Combine(target, "Copy", "index.pag")))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' The chosen name taken.lwc maps to the folder taken, which already holds a project. The
    ''' second registered answer dismisses the "already exists" message that follows the save
    ''' dialog.
    ''' </summary>
    <Fact>
    Public Sub SaveAsOntoAnExistingProjectSaysSoAndCopiesNothing()
        Dim doc = m_app.OpenNewEditableDocument("Original")
        Dim taken As String = Path.Combine(m_app.Root, "taken_" & Guid.NewGuid().ToString("N"), "Taken")
        Directory.CreateDirectory(taken)
        File.WriteAllText(Path.Combine(taken, "index.pag"), "kept")
        File.WriteAllText(Path.Combine(taken, "Taken.lwc"), "kept")
        m_app.AnswerNextDialog(Sub(f)
                                   Controls(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = taken & ".lwc"
                                   Controls(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
                               End Sub)
        m_app.AnswerNextDialog(DialogResult.OK)
        Try
            m_app.Click(m_app.App.ribFileSaveAs2)
            Assert.Contains("already exists", m_app.Answered.Last())
            ' The sorted file names are compared as a whole array, so any file copied into the
            ' folder would add an entry and fail the test.
            Assert.Equal({"index.pag", "Taken.lwc"}, Directory.GetFiles(taken).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToArray())
            Assert.Equal("kept", File.ReadAllText(Path.Combine(taken, "index.pag")))
            ' The original project must still be the open one after the refused Save As.
            Assert.Equal(doc.Context.Project.Filename, OpenProject())
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' With m_allowClose False the document refuses, and the close command leaves the same form as
    ''' FormDocument. Once closing is allowed, the next close clears FormDocument and disposes the
    ''' form, which also cleans up, so no Finally is needed.
    ''' </summary>
    <Fact>
    Public Sub CloseClosesTheDocumentButKeepsARefusingOne()
        Dim doc = m_app.OpenNewEditableDocument("Closing")
        m_app.UI(Sub() doc.m_allowClose = False)
        m_app.Click(m_app.App.ribFileClose2)
        Assert.Same(doc, m_app.UIGet(Function() m_app.App.FormDocument))
        m_app.UI(Sub() doc.m_allowClose = True)
        m_app.Click(m_app.App.ribFileClose2)
        Assert.Null(m_app.UIGet(Function() m_app.App.FormDocument))
        Assert.True(m_app.UIGet(Function() doc.IsDisposed))
    End Sub

    ''' <summary>
    ''' Clicking ribObjText gives the page an unsaved text object. Cancel on the save prompt aborts
    ''' the exit, so the app and the document stay alive. Yes on the prompt raised by Close saves
    ''' before closing, so index.pag then holds ObjType=LMTXT.
    ''' </summary>
    <Fact>
    Public Sub ExitAndCloseAskToSaveUnsavedChanges()
        Dim doc = m_app.OpenNewEditableDocument("Unsaved")
        Dim pag As String = Path.Combine(Path.GetDirectoryName(doc.Context.Project.Filename), "index.pag")
        Try
            m_app.Click(m_app.App.ribObjText)
            m_app.AnswerNextDialog(DialogResult.Cancel)
            m_app.Click(m_app.App.ribFileExit2)
            Assert.Contains("Save the changes", m_app.Answered.Last())
            Assert.True(m_app.UIGet(Function() m_app.App.Visible AndAlso Not doc.IsDisposed))
            m_app.AnswerNextDialog(DialogResult.Yes)
            m_app.Click(m_app.App.ribFileClose2)
            Assert.True(m_app.UIGet(Function() doc.IsDisposed))
            Assert.Contains("ObjType=LMTXT", File.ReadAllText(pag))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' A PreviewPrintController keeps pages in memory instead of printing. Cancel in the printer
    ''' dialog must therefore leave it with no pages.
    ''' </summary>
    <Fact>
    Public Sub PrintAsksForAPrinterAndDrawsTheOpenPage()
        m_app.OpenNewEditableDocument("Print")
        Dim preview As New PreviewPrintController()
        ' The controller is swapped in through Member's reflection and put back as a
        ' StandardPrintController in Finally, since the app is shared.
        m_app.UI(Sub() Member(Of PrintDocument)("PrintDocument1").PrintController = preview)
        Try
            m_app.AnswerNextDialog(DialogResult.Cancel)
            m_app.Click(m_app.App.ribFilePrint2)
            Assert.Empty(preview.GetPreviewPageInfo())
            Using bmp As New Bitmap(400, 300)
                m_app.UI(Sub()
                             Using g As Graphics = Graphics.FromImage(bmp)
                                 Dim args As New PrintPageEventArgs(g, New Rectangle(20, 20, 360, 260), New Rectangle(0, 0, 400, 300), New PageSettings())
                                 ' The PrintPage handler is invoked directly on a 400x300 bitmap,
                                 ' with margin bounds at (20,20) sized 360x260, so its drawing can
                                 ' be checked without a printer.
                                 GetType(FormApp).GetMethod("PrintDocument1_PrintPage", Flags).Invoke(m_app.App, {Nothing, args})
                             End Using
                         End Sub)
                ' A new Bitmap starts fully transparent. Alpha 0 at (10,10) shows nothing was
                ' drawn outside the 20-pixel margin, and alpha 255 at (22,22) shows drawing inside
                ' the margin bounds.
                Assert.Equal(0, bmp.GetPixel(10, 10).A)
                Assert.Equal(255, bmp.GetPixel(22, 22).A)
            End Using
        Finally
            m_app.UI(Sub() Member(Of PrintDocument)("PrintDocument1").PrintController = New StandardPrintController())
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' The page dialog's first text box takes the page name. "about" must become about.pag beside
    ''' the project file and also the kernel's current page.
    ''' </summary>
    <Fact>
    Public Sub NewPageFromTheBackstageIsAddedToTheProject()
        Dim doc = m_app.OpenNewEditableDocument("NewPage")
        m_app.AnswerNextDialog(Sub(f)
                                   Controls(Of TextBox)(f).First().Text = "about"
                                   Controls(Of Button)(f).First(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
                               End Sub)
        Try
            m_app.Click(m_app.App.ribFileNewPage2)
            Dim page As String = Path.Combine(Path.GetDirectoryName(doc.Context.Project.Filename), "about.pag")
            Assert.True(File.Exists(page))
            Assert.Equal(page, m_app.UIGet(Function() doc.m_kernel.GetCurrentPageFilename()))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' SetVersion marks the project with an older version. Cancel on the conversion prompt must
    ''' leave nothing open and create no _V8 folder.
    ''' </summary>
    <Fact>
    Public Sub OldProjectIsConvertedIntoAV8CopyWhenTheUserAgrees()
        Dim lwc As String = m_app.NewProjectFile("Old")
        SetVersion(lwc, "10020013")
        Dim dir As String = Path.GetDirectoryName(lwc)
        OpenWithPrompt(lwc, DialogResult.Cancel)
        Assert.Null(OpenProject())
        Assert.False(Directory.Exists(dir & "_V8"))

        ' The three answers are registered in the order the conversion asks for them: the prompt,
        ' the progress dialog, then a closing message.
        m_app.AnswerNextDialog(DialogResult.OK)
        m_app.AnswerNextProgressDialog()
        m_app.AnswerNextDialog(DialogResult.OK)
        m_app.UI(Sub() m_app.App.OpenDocuments({lwc}))
        Try
            ' The copy goes to the sibling folder dir_V8 as Old_V8.lwc and carries
            ' Version=11000000, while the original file keeps its old version line.
            Dim copy As String = Path.Combine(dir & "_V8", "Old_V8.lwc")
            Assert.Equal(copy, OpenProject())
            Assert.Contains("Version=11000000", File.ReadAllText(copy))
            Assert.Contains("Version=10020013", File.ReadAllText(lwc))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' The path's folder does not exist, so loading fails with the project loading error. Answering
    ''' No must leave nothing open and must not create the file.
    ''' </summary>
    <Fact>
    Public Sub MissingProjectFileIsReportedNotCreated()
        Dim lwc As String = Path.Combine(m_app.Root, "missing_" & Guid.NewGuid().ToString("N"), "Typo.lwc")
        OpenWithPrompt(lwc, DialogResult.No)
        Assert.Contains(strings.RES_ERROR_LOADING_PROJECT_FILE_TEXT, m_app.Answered.Last())
        Assert.Null(OpenProject())
        Assert.False(File.Exists(lwc))
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' Removing the Version line makes the project unreadable. On Yes, the project is repaired in
    ''' place: lwc.bak is kept as a backup, the file gains Version=11000000 and it opens. On No, the
    ''' file gets no backup, no version line is added, and nothing is open.
    ''' </summary>
    <Theory>
    <InlineData(DialogResult.Yes)>
    <InlineData(DialogResult.No)>
    Public Sub UnreadableProjectIsRepairedWithABackupWhenTheUserAgrees(answer As DialogResult)
        Dim lwc As String = m_app.NewProjectFile("Broken")
        SetVersion(lwc, Nothing)
        Try
            OpenWithPrompt(lwc, answer)
            Dim repaired As Boolean = answer = DialogResult.Yes
            ' A repaired project opens as the same file, not as a copy as in the conversion test.
            Assert.Equal(If(repaired, lwc, Nothing), OpenProject())
            Assert.Equal(repaired, File.Exists(lwc & ".bak"))
            Assert.Equal(repaired, File.ReadAllText(lwc).Contains("Version=11000000"))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' Checking ribAutoSave switches timerAutosave on and off. The earlier checkbox state is
    ''' captured so Finally can restore it for the tests that follow.
    ''' </summary>
    <Fact>
    Public Sub AutoSaveTimerSavesTheChangedPageOnlyWhileSwitchedOn()
        Dim doc = m_app.OpenNewEditableDocument("AutoSave")
        Dim pag As String = Path.Combine(Path.GetDirectoryName(doc.Context.Project.Filename), "index.pag")
        Dim timer As Timer = m_app.App.timerAutosave
        Dim was As Boolean = m_app.UIGet(Function() m_app.App.ribAutoSave.Checked)
        Try
            m_app.UI(Sub() m_app.App.ribAutoSave.Checked = False)
            Assert.False(m_app.UIGet(Function() timer.Enabled))
            m_app.UI(Sub() m_app.App.ribAutoSave.Checked = True)
            Assert.True(m_app.UIGet(Function() timer.Enabled))
            m_app.Click(m_app.App.ribObjText)
            ' The new text object is not yet on disk, so any save seen next must come from the
            ' tick.
            Assert.DoesNotContain("LMTXT", File.ReadAllText(pag))
            ' OnTick raises the Tick event at once instead of waiting for the timer's interval.
            m_app.UI(Sub() GetType(Timer).GetMethod("OnTick", Flags).Invoke(timer, {EventArgs.Empty}))
            Assert.Contains("ObjType=LMTXT", File.ReadAllText(pag))
        Finally
            m_app.UI(Sub() m_app.App.ribAutoSave.Checked = was)
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    <Fact>
    Public Sub BackupCreatorShowsItsPlaceholderMessage()
        m_app.OpenNewEditableDocument("Backup")
        Try
            m_app.AnswerNextDialog(DialogResult.OK)
            m_app.Click(m_app.App.ribProjectBackupCreator)
            Assert.Contains("TODO", m_app.Answered.Last())
        Finally
            m_app.CloseDocuments()
        End Try
    End Sub
End Class
