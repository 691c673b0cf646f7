Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms
Imports QuaroTor

' Start-up steps of the main window, the shell entry points, crash handling and close.
<Collection(AppCollection.Name)>
Public Class StartTests
    ''' <summary>
    ''' Static is included so the same flags also reach AppCtx's static m_instance field, read with
    ''' a Nothing target.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    ''' <summary>
    ''' Invokes a FormApp method by name through UIGet and returns its result, which is Nothing for
    ''' a Sub. An exception thrown by the method arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Function CallApp(name As String, ParamArray args As Object()) As Object
        Return m_app.UIGet(Function() GetType(FormApp).GetMethod(name, Flags).Invoke(m_app.App, args))
    End Function

    ''' <summary>
    ''' Reads the Visible state of the control that FormApp exposes as panelLoading.
    ''' </summary>
    Private Function LoadingVisible() As Boolean
        Return m_app.UIGet(Function() CType(GetType(FormApp).GetProperty("panelLoading", Flags).GetValue(m_app.App), Control).Visible)
    End Function

    ''' <summary>
    ''' The window's own CLMPreference taken from m_preference, so the tests change the same history
    ''' and settings the start-up reads.
    ''' </summary>
    Private ReadOnly Property Preference As LMHypAppWRP11.CLMPreference
        Get
            Return CType(GetType(FormApp).GetField("m_preference", Flags).GetValue(m_app.App), LMHypAppWRP11.CLMPreference)
        End Get
    End Property

    ''' <summary>
    ''' Replaces m_fileNames on the AppCtx instance held in m_instance. This is the list that
    ''' start-up opens as command-line files, and an empty array clears it.
    ''' </summary>
    Private Shared Sub SetFileArguments(files As String())
        Dim ctx As Object = GetType(AppCtx).GetField("m_instance", Flags).GetValue(Nothing)
        GetType(AppCtx).GetField("m_fileNames", Flags).SetValue(ctx, New List(Of String)(files))
    End Sub

    ''' <summary>Runs the window's first-show steps again, as when the program starts.</summary>
    Private Sub RunShown()
        ' Clearing m_shown lets FormApp_Shown treat the call as a first show again. WaitIdle then
        ' lets the work it starts settle before the asserts.
        m_app.UI(Sub() GetType(FormApp).GetField("m_shown", Flags).SetValue(m_app.App, False))
        CallApp("FormApp_Shown", m_app.App, EventArgs.Empty)
        m_app.WaitIdle()
    End Sub

    Private Function OpenProject() As String
        Return m_app.UIGet(Function() m_app.App.FormDocument?.Context.Project.Filename)
    End Function

    ''' <summary>
    ''' Polls every 50 ms until condition holds or the given seconds have passed, using UtcNow so
    ''' local clock shifts don't change the wait. It returns quietly on timeout, so callers assert
    ''' the condition again afterwards.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim until As Date = Date.UtcNow.AddSeconds(seconds)
        While Not condition() AndAlso Date.UtcNow < until
            Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>
    ''' With lwc as the only file argument, start-up opens it and keeps the backstage hidden. The
    ''' list is emptied in Finally so later start-up tests open nothing from it.
    ''' </summary>
    <Fact>
    Public Sub ProjectGivenOnTheCommandLineOpensAtStart()
        Dim lwc As String = m_app.NewProjectFile("CmdLine")
        SetFileArguments({lwc})
        Try
            RunShown()
            Assert.Equal(lwc, OpenProject())
            Assert.False(m_app.UIGet(Function() m_app.App.BackstageView1.Visible))
        Finally
            SetFileArguments({})
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' With no file arguments, start-up reopens the project saved in the history. Once that
    ''' project's folder is deleted, the same start opens nothing and shows the backstage on the
    ''' Recent tab. The history entry is removed at the end.
    ''' </summary>
    <Fact>
    Public Sub LastProjectReopensAtStartOrRecentPageShowsWhenItIsGone()
        Dim lwc As String = m_app.NewProjectFile("Last")
        SetFileArguments({})
        m_app.UI(Sub() Preference.SetHistoryFile(lwc))
        RunShown()
        Assert.Equal(lwc, OpenProject())
        m_app.CloseDocuments()

        Directory.Delete(Path.GetDirectoryName(lwc), True)
        RunShown()
        Assert.Null(OpenProject())
        Assert.True(m_app.UIGet(Function() m_app.App.BackstageView1.Visible))
        Assert.Same(m_app.App.ribTabPageRecent, m_app.UIGet(Function() m_app.App.ribTabControlOpen.SelectedTabPage))
        m_app.UI(Sub() Preference.RemoveHistoryFile(lwc))
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' Each drop holds two paths, and the first, readme, has no extension. .lwc and .xsc in any
    ''' letter case give Copy, while .pag and .txt give None. A non-project entry next to a project
    ''' file therefore does not block acceptance.
    ''' </summary>
    <Theory>
    <InlineData("site.lwc", True)>
    <InlineData("SITE.XSC", True)>
    <InlineData("index.pag", False)>
    <InlineData("notes.txt", False)>
    Public Sub DragOverAcceptsProjectFilesOnly(name As String, accepted As Boolean)
        Dim effect As DragDropEffects = m_app.UIGet(Function()
                                                        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {"/tmp/x/readme", "/tmp/x/" & name}), 0, 5, 5, DragDropEffects.All, DragDropEffects.None)
                                                        GetType(Control).GetMethod("OnDragOver", Flags).Invoke(m_app.App, {e})
                                                        Return e.Effect
                                                    End Function)
        Assert.Equal(If(accepted, DragDropEffects.Copy, DragDropEffects.None), effect)
    End Sub

    <Fact>
    Public Sub DroppedProjectOpensAndOtherFilesAreIgnored()
        Dim lwc As String = m_app.NewProjectFile("Dropped")
        ' Raises OnDragDrop on the app with the given file list, as a real drop would.
        Dim drop = Sub(files As String())
                       m_app.UI(Sub()
                                    Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 5, 5, DragDropEffects.All, DragDropEffects.Copy)
                                    GetType(Control).GetMethod("OnDragDrop", Flags).Invoke(m_app.App, {e})
                                End Sub)
                   End Sub
        Try
            ' A drop whose first entry is a .txt file opens nothing even though it also holds the
            ' project. The project dropped alone opens and leaves the backstage hidden.
            drop({Path.ChangeExtension(lwc, ".txt"), lwc})
            Assert.Null(OpenProject())
            drop({lwc})
            Assert.Equal(lwc, OpenProject())
            Assert.False(m_app.UIGet(Function() m_app.App.BackstageView1.Visible))
        Finally
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ' Only the opening is checked: bringing the window to the front (user32 ShowWindow) fails under Mono.
    <Fact>
    Public Sub FileSentByAnotherCopyOpens()
        Dim lwc As String = m_app.NewProjectFile("Sent")
        ' The CopyData block lives in unmanaged memory. lpData points at the path text and cbData
        ' is its byte count without a terminator: a 40-character path gives 80 when
        ' SystemDefaultCharSize is 2.
        Dim text As IntPtr = Marshal.StringToHGlobalAuto(lwc)
        Dim data As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(CopyData)))
        Try
            Marshal.StructureToPtr(New CopyData With {.cbData = lwc.Length * Marshal.SystemDefaultCharSize, .lpData = text}, data, False)
            m_app.UI(Sub()
                         Dim receiver As Object = GetType(FormApp).GetProperty("MainWinSC", Flags).GetValue(m_app.App)
                         ' The message &H4A carries the block pointer as its lParam and goes
                         ' straight to the WndProc of the object returned by MainWinSC.
                         Dim msg As Message = Message.Create(m_app.App.Handle, &H4A, IntPtr.Zero, data)
                         ' Record.Exception captures anything WndProc throws, so only the opened
                         ' project decides the outcome.
                         Record.Exception(Sub() receiver.GetType().GetMethod("WndProc", Flags).Invoke(receiver, {msg}))
                     End Sub)
            Assert.Equal(lwc, OpenProject())
        Finally
            ' Both unmanaged blocks are freed in Finally. StructureToPtr got False for fDeleteOld
            ' because data held no earlier structure.
            Marshal.FreeHGlobal(data)
            Marshal.FreeHGlobal(text)
            m_app.CloseDocuments()
        End Try
        Assert.Empty(m_app.Errors)
    End Sub

    ''' <summary>
    ''' Clicks the named FormInstanceHunter button through reflection. KeepAllButton must end
    ''' ShowDialog with Yes, and CloseNew with Cancel.
    ''' </summary>
    <Theory>
    <InlineData("KeepAllButton", DialogResult.Yes)>
    <InlineData("CloseNew", DialogResult.Cancel)>
    Public Sub SecondInstancePromptButtons(button As String, expected As DialogResult)
        m_app.AnswerNextDialog(Sub(f) CType(GetType(FormInstanceHunter).GetProperty(button, Flags).GetValue(f), Button).PerformClick())
        Dim result As DialogResult = m_app.UIGet(Function()
                                                     Using f As New FormInstanceHunter(False)
                                                         Return f.ShowDialog()
                                                     End Using
                                                 End Function)
        Assert.Equal(expected, result)
    End Sub

    ''' <summary>
    ''' The Paint handler throws only once, because the thrown flag stops it on every later repaint.
    ''' The error must appear exactly once in Errors, and the app must then still be visible and not
    ''' disposed.
    ''' </summary>
    <Fact>
    Public Sub UIThreadErrorShowsCrashDialogAndContinueKeepsTheAppRunning()
        Dim thrown As Boolean = False
        Dim paint As PaintEventHandler = Sub(sender, e)
                                             If thrown Then Return
                                             thrown = True
                                             Throw New InvalidOperationException("boom from a handler")
                                         End Sub
        m_app.WaitIdle()
        m_app.UI(Sub()
                     AddHandler m_app.App.StatusBar.Paint, paint
                     m_app.App.StatusBar.Invalidate()
                 End Sub)
        ' Invalidate only queues a repaint, so the test polls for the error instead of asserting
        ' at once.
        WaitFor(Function() m_app.Errors.Count > 0)
        Try
            Assert.Contains("boom from a handler", Assert.Single(m_app.Errors))
            m_app.WaitIdle()
            Assert.True(m_app.UIGet(Function() m_app.App.Visible AndAlso Not m_app.App.IsDisposed))
        Finally
            ' The handler is removed and Errors cleared, so the deliberate error does not fail the
            ' tests that follow.
            m_app.UI(Sub() RemoveHandler m_app.App.StatusBar.Paint, paint)
            m_app.Errors.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingIsCancelledWhileADocumentRefusesToClose()
        Dim doc = m_app.OpenNewEditableDocument("NoClose")
        Try
            Dim e As New CancelEventArgs()
            m_app.UI(Sub() doc.m_allowClose = False)
            ' FormApp_Closing is called directly with a fresh CancelEventArgs. A refusing document
            ' must make it set Cancel, and the window stays shown.
            CallApp("FormApp_Closing", m_app.App, e)
            Assert.True(e.Cancel)
            Assert.True(m_app.UIGet(Function() m_app.App.Visible))
        Finally
            m_app.UI(Sub() doc.m_allowClose = True)
            m_app.CloseDocuments()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an old and a new file in the kernel cache (the old one in a subfolder) and an old and
    ''' a new folder under the temp path.
    ''' </summary>
    <Fact>
    Public Sub CleanCacheDeletesFilesAndTempFoldersOlderThanTwoDays()
        Dim cache As String = Nothing
        ' GetCacheDir hands the cache folder back through its ByRef argument.
        m_app.UI(Sub() KernelCtx.BidonKernel.GetCacheDir(cache))
        Dim temp As String = Path.Combine(Path.GetTempPath(), "DALSATIX Web Creator")
        Dim oldFile As String = Path.Combine(cache, "sub", "old.bin"), newFile As String = Path.Combine(cache, "new.bin")
        Dim oldDir As String = Path.Combine(temp, "old_" & Guid.NewGuid().ToString("N")), newDir As String = Path.Combine(temp, "new_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.GetDirectoryName(oldFile))
        File.WriteAllText(oldFile, "o")
        File.WriteAllText(newFile, "n")
        Directory.CreateDirectory(oldDir)
        Directory.CreateDirectory(newDir)
        ' The old items are backdated by three days on both creation and write time, so they count
        ' as older than two days whichever time is checked. Only the old ones may be removed, and
        ' the new ones are deleted in Finally.
        Dim past As Date = Date.Now.AddDays(-3)
        File.SetCreationTime(oldFile, past) : File.SetLastWriteTime(oldFile, past)
        Directory.SetCreationTime(oldDir, past) : Directory.SetLastWriteTime(oldDir, past)
        Try
            CallApp("CleanCache")
            Assert.False(File.Exists(oldFile))
            Assert.True(File.Exists(newFile))
            Assert.False(Directory.Exists(oldDir))
            Assert.True(Directory.Exists(newDir))
        Finally
            File.Delete(newFile)
            Directory.Delete(newDir)
        End Try
    End Sub

    ''' <summary>
    ''' Passes a key combination straight to ProcessCmdKey with an empty Message. The Boolean result
    ''' tells whether the form handled it as a shortcut.
    ''' </summary>
    Private Function PressKeys(keys As Keys) As Boolean
        Return m_app.UIGet(Function() CBool(GetType(FormApp).GetMethod("ProcessCmdKey", Flags).Invoke(m_app.App, {New Message(), keys})))
    End Function

    ''' <summary>
    ''' Ctrl+H flips the grid display and Ctrl+G snapping, and both report handled. Pressing them
    ''' again restores the first state. Ctrl+K is no shortcut, so it reports unhandled.
    ''' </summary>
    <Fact>
    Public Sub CtrlHAndCtrlGToggleTheGrid()
        Dim visible As Boolean = m_app.UIGet(Function() m_app.App.ribHomeGridVisible.Pressed)
        Dim active As Boolean = m_app.UIGet(Function() m_app.App.ribHomeGridActive.Pressed)
        Assert.True(PressKeys(Keys.Control Or Keys.H))
        Assert.True(PressKeys(Keys.Control Or Keys.G))
        Assert.NotEqual(visible, m_app.UIGet(Function() m_app.App.ribHomeGridVisible.Pressed))
        Assert.NotEqual(active, m_app.UIGet(Function() m_app.App.ribHomeGridActive.Pressed))
        PressKeys(Keys.Control Or Keys.H)
        PressKeys(Keys.Control Or Keys.G)
        Assert.Equal(visible, m_app.UIGet(Function() m_app.App.ribHomeGridVisible.Pressed))
        Assert.False(PressKeys(Keys.Control Or Keys.K))
    End Sub

    ''' <summary>
    ''' Ctrl+O must show the backstage. Ctrl+N brings up the New project wizard, which is cancelled
    ''' so nothing opens, and the backstage is hidden again at the end.
    ''' </summary>
    <Fact>
    Public Sub CtrlOShowsTheBackstageAndCtrlNOpensTheNewProjectWizard()
        m_app.UI(Sub() m_app.App.ribFormApp.BackstageViewVisible = False)
        Assert.True(PressKeys(Keys.Control Or Keys.O))
        Assert.True(m_app.UIGet(Function() m_app.App.BackstageView1.Visible))
        m_app.AnswerNextDialog(DialogResult.Cancel)
        Assert.True(PressKeys(Keys.Control Or Keys.N))
        Assert.Contains("New project", m_app.Answered.Last())
        Assert.Null(OpenProject())
        m_app.UI(Sub() m_app.App.ribFormApp.BackstageViewVisible = False)
    End Sub

    <Fact>
    Public Sub CtrlSSavesTheOpenProject()
        m_app.WithNewDocument("Keys", Sub(doc)
                                          Dim pag As String = Path.Combine(Path.GetDirectoryName(doc.Context.Project.Filename), "index.pag")
                                          ' WaitIdle lets the added text object settle before
                                          ' Ctrl+S, which must then write ObjType=LMTXT into
                                          ' index.pag.
                                          m_app.Click(m_app.App.ribObjText)
                                          m_app.WaitIdle()
                                          Assert.True(PressKeys(Keys.Control Or Keys.S))
                                          Assert.Contains("ObjType=LMTXT", File.ReadAllText(pag))
                                      End Sub)
    End Sub

    ''' <summary>
    ''' The queued task blocks on release for up to 20 s, and the counter must end with ": 1" while
    ''' it runs. Setting release in Finally ends the task, after which the text must return to
    ''' empty.
    ''' </summary>
    <Fact>
    Public Sub StatusBarCountsRunningBackgroundTasks()
        Dim release As New ManualResetEventSlim()
        Dim text = Function() m_app.UIGet(Function() m_app.App.StatusBar.RunningTasks.Text)
        m_app.WaitIdle()
        m_app.TaskManager.Enqueue("StartTests.block", Function(token) Task.Run(Sub() release.Wait(TimeSpan.FromSeconds(20))))
        Try
            WaitFor(Function() text().EndsWith(": 1"), 10)
            Assert.EndsWith(": 1", text())
        Finally
            release.Set()
        End Try
        WaitFor(Function() text() = "", 10)
        Assert.Equal("", text())
    End Sub

    <Fact>
    Public Sub AnnouncementAndUpdateChecksFailQuietlyOffline()
        Dim shown As Integer = 0
        Dim ann As FormAnnouncement = m_app.UIGet(Function() New FormAnnouncement(KernelCtx.BidonKernel, Preference))
        Dim upd As FormUpdateService = m_app.UIGet(Function() New FormUpdateService(KernelCtx.BidonKernel, Preference))
        ' Every show event raises the counter through Interlocked, since the checks run on
        ' background threads.
        AddHandler ann.ShowAnnouncement, Sub() Interlocked.Increment(shown)
        AddHandler ann.ShowOldAnnouncement, Sub(ByRef link As String) Interlocked.Increment(shown)
        AddHandler upd.ShowUpdate, Sub() Interlocked.Increment(shown)
        ' Both checks run in the background, and the wait gives up after 20 s. The extra 300 ms
        ' leaves time for a late event. None may fire, and the last-check date setting must stay
        ' empty.
        Task.WhenAny(Task.WhenAll(Task.Run(Sub() ann.checkNewAnnouncement()), Task.Run(Sub() upd.checkNewUpdate())), Task.Delay(20000)).Wait()
        Thread.Sleep(300)
        Assert.Equal(0, shown)
        Assert.Equal("", Preference.GetSetting(FormAnnouncement.STRING_ANNOUNCEMENT_LAST_CHECK_DATE_REGISTRY, ""))
        Assert.Empty(m_app.Errors)
    End Sub
End Class
