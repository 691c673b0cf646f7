Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms
Imports LMWebCreatorKernelRes11
Imports QuaroTor

' Mono's Windows Forms is not made for two threads building windows at once: test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests that share the one running program: mark a test class with
''' &lt;Collection(AppCollection.Name)&gt; and take an AppFixture in its constructor. They run one after another.
''' </summary>
<CollectionDefinition(AppCollection.Name)>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
    Public Const Name As String = "QuaroTor app"
End Class

''' <summary>
''' Starts the program once per test run behind its licence checks, with the start pieces Program.InnerMain
''' runs after them (CoreCtx.Initialize, Runner.InitApplication, KernelCtx.InitBidon, KernelCtx.RunApp), on
''' a dedicated STA thread, so KernelCtx.FormApp is the real running main window. Preferences and logs go
''' under Root (a temporary folder). A UI-thread timer answers modal dialogs (AnswerNextDialog), closes error
''' dialogs (FormUnhandledException, recorded in Errors) and, when a UI call times out, cancels what is open.
''' Dispose closes the main window.
''' </summary>
Public Class AppFixture
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "qt_app_" & Guid.NewGuid().ToString("N"))
    ''' <summary>Texts of the error dialogs, and of the dialogs cancelled after a timeout.</summary>
    Public ReadOnly Errors As New List(Of String)
    ''' <summary>Texts of the dialogs answered through AnswerNextDialog, in order.</summary>
    Public ReadOnly Answered As New List(Of String)

    Private ReadOnly m_answers As New Queue(Of Action(Of Form))
    Private ReadOnly m_thread As Thread
    Private m_startError As Exception
    Private m_cancelDialogs As Boolean

    Public Sub New()
        Directory.CreateDirectory(Root)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        Environment.SetEnvironmentVariable("HOME", Root)
        Dim shipped As String = Path.GetDirectoryName(GetType(AppFixture).Assembly.Location)
        CopyData(Path.Combine(shipped, "Lib"), Path.Combine(AppFolder, "Lib"))
        CopyData(shipped, AppFolder, "*.ico", SearchOption.TopDirectoryOnly)
        CopyData(shipped, AppFolder, "logo *.jpg", SearchOption.TopDirectoryOnly)
        Dim ready As New ManualResetEventSlim()
        m_thread = New Thread(Sub() RunApp(ready))
        m_thread.SetApartmentState(ApartmentState.STA)
        m_thread.IsBackground = True
        m_thread.Start()
        If Not ready.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The main window did not show.")
        If m_startError IsNot Nothing Then ExceptionDispatchInfo.Capture(m_startError).Throw()
    End Sub

    ''' <summary>
    ''' The program reads its data (Lib\, the mobile edition's icon and logos) beside Application.ExecutablePath, which in a test run is the
    ''' test host's folder, not QuaroTor.exe's: the shipped data files, beside the test assembly, are copied there when newer.
    ''' </summary>
    Private Shared Sub CopyData(source As String, target As String, Optional pattern As String = "*", Optional depth As SearchOption = SearchOption.AllDirectories)
        If String.Equals(Path.GetFullPath(source), Path.GetFullPath(target), StringComparison.Ordinal) Then Return
        For Each file As String In Directory.GetFiles(source, pattern, depth)
            Dim dest As String = Path.Combine(target, file.Substring(source.Length + 1))
            If IO.File.Exists(dest) AndAlso IO.File.GetLastWriteTimeUtc(dest) >= IO.File.GetLastWriteTimeUtc(file) Then Continue For
            Directory.CreateDirectory(Path.GetDirectoryName(dest))
            IO.File.Copy(file, dest, True)
        Next
    End Sub

    Private Sub RunApp(ready As ManualResetEventSlim)
        Try
            LMWebCreatorCommon.CoreCtx.Initialize(True)
            Runner.InitApplication()
            KernelCtx.InitBidon()
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
            GetType(KernelCtx).GetProperty("Licence", flags).SetValue(Nothing, GetType(KernelCtx).GetMethod("GetLicence", flags).Invoke(Nothing, {KernelCtx.BidonKernel}))
            Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, AddressOf Watch
            timer.Start()
            Dim idle As EventHandler = Nothing
            idle = Sub()
                       If KernelCtx.FormApp IsNot Nothing AndAlso KernelCtx.FormApp.Visible Then
                           RemoveHandler Application.Idle, idle
                           ready.Set()
                       End If
                   End Sub
            AddHandler Application.Idle, idle
            KernelCtx.RunApp()
            KernelCtx.Shutdown()
        Catch ex As Exception
            m_startError = ex
        Finally
            ready.Set()
        End Try
    End Sub

    Public ReadOnly Property App As FormApp
        Get
            Return If(KernelCtx.HasInstance, KernelCtx.FormApp, Nothing)
        End Get
    End Property

    ''' <summary>The folder of the running executable, which holds Lib\.</summary>
    Public ReadOnly Property AppFolder As String
        Get
            Return Path.GetDirectoryName(Application.ExecutablePath)
        End Get
    End Property

    Public ReadOnly Property TaskManager As LMWebCreatorCommon.KeyedTaskManager
        Get
            Return CType(GetType(FormApp).GetField("m_taskMgr", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(App), LMWebCreatorCommon.KeyedTaskManager)
        End Get
    End Property

    ''' <summary>Runs action on the UI thread and waits; its exception is thrown here.</summary>
    Public Sub UI(action As Action, Optional timeoutSeconds As Integer = 60)
        UIGet(Function()
                  action()
                  Return True
              End Function, timeoutSeconds)
    End Sub

    ''' <summary>Runs func on the UI thread, waits and returns its result. After timeoutSeconds the open
    ''' modal dialogs are cancelled (and recorded in Errors) and a TimeoutException is thrown.</summary>
    Public Function UIGet(Of T)(func As Func(Of T), Optional timeoutSeconds As Integer = 60) As T
        Dim result As T = Nothing
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        App.BeginInvoke(New Action(Sub()
                                       Try
                                           result = func()
                                       Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                                           err = ex.InnerException
                                       Catch ex As Exception
                                           err = ex
                                       Finally
                                           done.Set()
                                       End Try
                                   End Sub))
        If Not done.Wait(TimeSpan.FromSeconds(timeoutSeconds)) Then
            m_cancelDialogs = True
            done.Wait(TimeSpan.FromSeconds(10))
            m_cancelDialogs = False
            Throw New TimeoutException("The UI thread did not finish in time. " & String.Join(" / ", Errors))
        End If
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
        Return result
    End Function

    ''' <summary>
    ''' Waits until the program's background tasks (page titles, thumbnails) are done and it has had an idle
    ''' pass, as between two user actions: FormApp.OnIdle (UpdateMenu, at most every 50 ms) then enables the
    ''' commands that fit the new state.
    ''' </summary>
    Public Sub WaitIdle()
        Dim until As Date = Date.UtcNow.AddSeconds(30)
        While TaskManager.Queued > 0 AndAlso Date.UtcNow < until
            Thread.Sleep(20)
        End While
        Thread.Sleep(60)
        Dim idled As New ManualResetEventSlim()
        UI(Sub()
               Dim h As EventHandler = Nothing
               h = Sub()
                       RemoveHandler Application.Idle, h
                       idled.Set()
                   End Sub
               AddHandler Application.Idle, h
           End Sub)
        idled.Wait(TimeSpan.FromSeconds(30))
    End Sub

    ''' <summary>After WaitIdle, clicks c as the left mouse button does (MouseDown, Click, MouseUp), on the UI thread.</summary>
    Public Sub Click(c As Control)
        WaitIdle()
        UI(Sub()
               Dim args As New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)
               Raise(c, "OnMouseDown", args)
               Raise(c, "OnClick", args)
               Raise(c, "OnMouseUp", args)
           End Sub)
    End Sub

    Private Shared Sub Raise(c As Control, method As String, args As EventArgs)
        Dim argType As Type = If(TypeOf args Is MouseEventArgs AndAlso method <> "OnClick", GetType(MouseEventArgs), GetType(EventArgs))
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {argType}, Nothing).Invoke(c, {args})
    End Sub

    ''' <summary>The next modal dialog that opens (a MsgBox/MessageBox or a form shown with ShowDialog)
    ''' is closed with result.</summary>
    Public Sub AnswerNextDialog(result As DialogResult)
        AnswerNextDialog(Sub(f) f.DialogResult = result)
    End Sub

    ''' <summary>The next modal dialog that opens is given to answer on the UI thread, which fills it and
    ''' sets its DialogResult (or clicks one of its buttons).</summary>
    Public Sub AnswerNextDialog(answer As Action(Of Form))
        SyncLock m_answers
            m_answers.Enqueue(answer)
        End SyncLock
    End Sub

    ''' <summary>The next modal dialog that opens is activated, as the window manager activates a new window, which
    ''' starts the work a progress dialog (FormConvertProject) runs from Activated on a worker thread; the UI thread
    ''' then waits, at most a minute, until that work has ended. Every test that opens such a dialog (Rebuild, the
    ''' conversion of an old project) calls this first, so that the UI thread does not draw while the worker loads the
    ''' pages into the document window. The answer runs at the dialog's first activation, before its Activated handler,
    ''' when that comes before the answering tick.</summary>
    Public Sub AnswerNextProgressDialog()
        Dim filter As ActivationFilter = Nothing
        Dim answer As Action(Of Form) = Sub(f)
                                            App.BeginInvoke(New Action(Sub() Application.RemoveMessageFilter(filter)))
                                            Dim worked As New ManualResetEventSlim()
                                            For Each field In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(System.ComponentModel.BackgroundWorker))
                                                AddHandler CType(field.GetValue(f), System.ComponentModel.BackgroundWorker).DoWork, Sub() worked.Set()
                                            Next
                                            GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
                                            worked.Wait(TimeSpan.FromMinutes(1))
                                        End Sub
        filter = New ActivationFilter(Sub(f)
                                          SyncLock m_answers
                                              If m_answers.Count = 0 OrElse m_answers.Peek() IsNot answer Then Return
                                              m_answers.Dequeue()
                                          End SyncLock
                                          Answered.Add(TextOf(f))
                                          answer(f)
                                      End Sub)
        AnswerNextDialog(answer)
        UI(Sub() Application.AddMessageFilter(filter))
    End Sub

    ''' <summary>Calls activated with a modal dialog that has no result yet when its WM_ACTIVATE arrives.</summary>
    Private Class ActivationFilter
        Implements IMessageFilter
        Private ReadOnly m_activated As Action(Of Form)

        Public Sub New(activated As Action(Of Form))
            m_activated = activated
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Dim f As Form = TryCast(Control.FromHandle(m.HWnd), Form)
            If m.Msg = &H6 AndAlso m.WParam <> IntPtr.Zero AndAlso f IsNot Nothing AndAlso f.Modal AndAlso f.DialogResult = DialogResult.None Then m_activated(f)
            Return False
        End Function
    End Class

    Private Sub Watch(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse f.DialogResult <> DialogResult.None Then Continue For
            Dim answer As Action(Of Form) = Nothing
            SyncLock m_answers
                If m_answers.Count > 0 AndAlso Not TypeOf f Is FormUnhandledException Then answer = m_answers.Dequeue()
            End SyncLock
            If answer IsNot Nothing Then
                Answered.Add(TextOf(f))
                answer(f)
            ElseIf TypeOf f Is FormUnhandledException Then
                Errors.Add(TextOf(f))
                f.DialogResult = DialogResult.Ignore
            ElseIf m_cancelDialogs Then
                Errors.Add("Unanswered dialog: " & TextOf(f))
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>The texts of a form and of all its controls, joined by " | ".</summary>
    Public Shared Function TextOf(c As Control) As String
        Dim parts As New List(Of String) From {c.Text}
        ' Mono's message box draws its message instead of holding it in a control.
        Dim message As FieldInfo = c.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If message IsNot Nothing Then parts.Add(CStr(message.GetValue(c)))
        For Each child As Control In c.Controls
            Dim t As String = TextOf(child)
            If t <> "" Then parts.Add(t)
        Next
        Return String.Join(" | ", parts.Where(Function(s) s <> ""))
    End Function

    ''' <summary>Copies the program's new-project template (Lib\Materials\Projects) into a fresh folder
    ''' under Root as name.lwc with its index.pag, and returns the .lwc path.</summary>
    Public Function NewProjectFile(Optional name As String = "Site") As String
        Dim folder As String = Path.Combine(Root, "projects", name & "_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Dim template As String = Path.Combine(AppFolder, "Lib", "Materials", "Projects")
        Directory.CreateDirectory(folder)
        File.Copy(Path.Combine(template, "index.pag"), Path.Combine(folder, "index.pag"))
        File.Copy(Path.Combine(template, "Project.lwc"), Path.Combine(folder, name & ".lwc"))
        Return Path.Combine(folder, name & ".lwc")
    End Function

    ''' <summary>Opens projectFile editable in a new document window of the main window, as
    ''' FormApp.OpenDocumentInner does when the licence is valid (the licence stand-in refuses, so the
    ''' program itself opens documents view-only).</summary>
    Public Function OpenEditableDocument(projectFile As String) As FormDocument
        Return UIGet(Function()
                         Dim f As New FormDocument(TaskManager, False)
                         f.MdiParent = App
                         f.WindowState = FormWindowState.Maximized
                         f.Hide()
                         f.SetPreference(LMWebCreatorCommon.Context.AppCtx.Preference)
                         f.m_kernel.SetSilent(-1)
                         f.Context.Project.LoadFile(projectFile)
                         f.Show()
                         f.m_kernel.SetupjQTempDir()
                         If Not f.LoadFile(projectFile, "") Then Throw New InvalidOperationException("Cannot load " & projectFile)
                         App.m_FormBarListElements.UcObjectTree1.SetKernel(f.m_kernel)
                         LMWebCreatorCommon.Context.AppCtx.Preference.SetKenelPreference(f.m_kernel)
                         f.UpdateListPages()
                         App.UpdateProjectRibbon()
                         App.UpdateRibPages()
                         If Not LMWebCreatorCommon.CoreCtx.IsMobile Then App.m_FormBarBlocs.Init()
                         App.UpdateRibPalette()
                         Return f
                     End Function)
    End Function

    ''' <summary>A fresh project (NewProjectFile) opened editable (OpenEditableDocument).</summary>
    Public Function OpenNewEditableDocument(Optional name As String = "Site") As FormDocument
        Return OpenEditableDocument(NewProjectFile(name))
    End Function

    ''' <summary>Runs body on a fresh project (NewProjectFile) as WithDocument does.</summary>
    Public Sub WithNewDocument(name As String, body As Action(Of FormDocument))
        WithDocument(NewProjectFile(name), body)
    End Sub

    ''' <summary>Runs body on projectFile opened editable (OpenEditableDocument), then closes it
    ''' (CloseDocuments); no error dialog may have shown in the test run.</summary>
    Public Sub WithDocument(projectFile As String, body As Action(Of FormDocument))
        Dim doc = OpenEditableDocument(projectFile)
        Try
            body(doc)
        Finally
            CloseDocuments()
        End Try
        Assert.Empty(Errors)
    End Sub

    ''' <summary>Closes every document window through the program's File > Close handler, dropping unsaved changes.</summary>
    Public Sub CloseDocuments()
        UI(Sub()
               AnswerUnsaved()
               App.ribFileClose_Click(Nothing, EventArgs.Empty)
           End Sub)
    End Sub

    ''' <summary>Answers No to the save question of each document window that will ask it when closed.</summary>
    Private Sub AnswerUnsaved()
        For Each f As FormDocument In App.MdiChildren.OfType(Of FormDocument)().Where(Function(d) d.m_allowClose AndAlso d.m_kernel.NeedSave)
            AnswerNextDialog(DialogResult.No)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim tasks As LMWebCreatorCommon.KeyedTaskManager = If(App Is Nothing, Nothing, TaskManager)
        Try
            If m_thread.IsAlive AndAlso App IsNot Nothing AndAlso Not App.IsDisposed Then
                App.BeginInvoke(New Action(Sub()
                                               For Each f As FormDocument In App.MdiChildren.OfType(Of FormDocument)()
                                                   f.m_allowClose = True
                                               Next
                                               AnswerUnsaved()
                                               App.Close()
                                           End Sub))
            End If
            m_thread.Join(TimeSpan.FromSeconds(30))
            Dim until As Date = Date.UtcNow.AddSeconds(10)
            While tasks IsNot Nothing AndAlso tasks.Queued > 0 AndAlso Date.UtcNow < until
                Thread.Sleep(20)
            End While
        Finally
            Try
                Directory.Delete(Root, True)
            Catch
            End Try
        End Try
    End Sub
End Class
