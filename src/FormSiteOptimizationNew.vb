' Scans for candidate files through the finder, shows progress while the scan runs, and then lists
' the files it found in a checked list so the user can delete the chosen ones. On first activation
' the form queues Process, which builds the finder's list, records the total for the progress bar,
' awaits the check and hands ProcessCompleted to InvokeOrNot. The finder's FileCompareEvent drives
' progress through counters it shares with Process. Window bounds are kept in a registry key under
' the kernel's base path, loaded in the constructor and saved on close or cancel.
Imports LMWebCreatorCommon.Messages.Commands
Imports LMWebCreatorAppRes11.FilterPageTxt
Imports Microsoft.Win32
Imports LMWebCreatorCommon.LIP
Imports System.IO

Friend Class FormSiteOptimizationNew
    Inherits LMWebCreatorCommon.Forms.BaseForm

    ''' <summary>
    ''' True while LoadWindowState applies stored values; SaveWindowState returns at once while it
    ''' is set.
    ''' </summary>
    Private m_loadingReg As Boolean = False
    ''' <summary>
    ''' OnActivated runs each time the form is activated, so this flag limits the scan to a single
    ''' enqueue.
    ''' </summary>
    Private m_init As Boolean = False

    Friend WithEvents finder As LMWebCreatorCommon.Analysis.FindUnusedWebFiles

    ''' <summary>
    ''' Progress values are written from the finder's event handler and by Process, then read inside
    ''' the UI update delegate.
    ''' </summary>
    Private m_progress_max As Integer = 0
    Private m_progress_value As Integer = 0
    Private m_progress_text As String = ""
    Private ReadOnly m_regKeyBase As String

    <CLSCompliant(False)> Public Sub New(ByVal kernel As LMHypKernelWrp11.CLMKernel)
        InitializeComponent()

        If LMWebCreatorCommon.Context.CoreCtx.IsMobile Then
            Dim app As New FileInfo(Application.ExecutablePath)
            Icon = New Drawing.Icon(app.Directory.FullName & "\mobile.ico")
        End If
        ' m_regKeyBase is filled through this call, so it must come before LoadWindowState, which
        ' builds its key path from it.
        kernel.GetRegKeyBase(m_regKeyBase)
        LoadWindowState()

        finder = New LMWebCreatorCommon.Analysis.FindUnusedWebFiles(kernel.WebPath)
    End Sub

    Private Sub cpwf_DiskFileFoundedEvent(ByVal file As String) Handles finder.FileCompareEvent
        ' Interlocked keeps the count exact if the event is raised on several threads; count is
        ' the value after the increment.
        Dim count As Integer = Threading.Interlocked.Increment(m_progress_value)

        ' An empty file name leaves the previous progress text in place.
        If file <> "" AndAlso m_progress_text <> TVerify.Text & file Then
            m_progress_text = TVerify.Text & file
        End If

        InvokeOrNot(Sub()
                        TInfo.Text = m_progress_text
                        ProgressBar1.Maximum = m_progress_max
                        ProgressBar1.Value = m_progress_value
                    End Sub)

        ' Logs once every 500 compared files, e.g. at 500, 1000 and 1500.
        If count Mod 500 = 0 Then
            LMWebCreatorCommon.Context.CoreCtx.DebugLog("Optimization Progress: " & count.ToString() & " / " & m_progress_max.ToString())
        End If
    End Sub

    Private Sub FormSiteOptimazationNew_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing runs the cancel path, so the window state is saved and the finder is cancelled.
        ButCancel_Click(Nothing, Nothing)
    End Sub

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButClose.Click
        SaveWindowState()
        ' Empty folders are cleaned before Close, and Close then raises FormClosing, which saves
        ' the state again.
        finder.CleanEmptyFolders()
        Me.Close()
    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        SaveWindowState()
        finder.Cancel()
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        If Not m_init Then
            m_init = True
            ' The queued lambda ignores the token it is given and just returns the Process task.
            LMWebCreatorCommon.Context.AppCtx.TaskManager.Enqueue("FormSiteOptimizationNew_Process", Function(ct) Process())
        End If
    End Sub

    Private Sub ProcessCompleted()
        TInfo.Text = TTerminated.Text
        ProgressBar1.Value = ProgressBar1.Maximum
        ButClose.Enabled = True
        ButCancel.Visible = False
        UpdateCheckBox()
    End Sub

    Private Sub UpdateCheckBox()
        Dim lfiles As New List(Of LMWebCreatorCommon.Analysis.FindUnusedWebFiles.CFile)
        Dim li As New List(Of Integer)

        LMWebCreatorCommon.Context.CoreCtx.DebugLog("Updating CheckBox with files to delete")
        ' If the finder is cancelled, the method returns before touching the list or the buttons.
        For Each cf As LMWebCreatorCommon.Analysis.FindUnusedWebFiles.CFile In finder.m_cfilesToFind.Values
            If finder.IsCancelled Then
                Exit Sub
            End If
            cf.Title = cf.Filename
            ' Read-only files get the label text appended to their Title so they stand out in the
            ' list.
            If (IO.File.GetAttributes(cf.Filename) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                cf.Title += "  " + LabelReadOnly.Text
            End If
            lfiles.Add(cf)
            ' Files whose names start with these prefixes are pre-checked. The index is taken
            ' right after Add, so it matches the item's position after AddRange; the third file
            ' added gets index 2.
            If cf.Name.StartsWith("lmpres", StringComparison.OrdinalIgnoreCase) OrElse cf.Name.StartsWith("wccore", StringComparison.OrdinalIgnoreCase) OrElse cf.Name.StartsWith("mccore", StringComparison.OrdinalIgnoreCase) Then
                li.Add(lfiles.Count - 1)
            End If
        Next cf

        LMWebCreatorCommon.Context.CoreCtx.DebugLog("Apply to UI")
        CheckedListBox1.Items.Clear()
        CheckedListBox1.Items.AddRange(lfiles.ToArray())

        For Each i As Integer In li
            CheckedListBox1.SetItemChecked(i, True)
        Next i
        LMWebCreatorCommon.Context.CoreCtx.DebugLog("Apply to UI done")

        ' Select, unselect and delete are enabled only when at least one file is listed.
        If CheckedListBox1.Items.Count > 0 Then
            ButDelete.Enabled = True
            ButSelectAll.Enabled = True
            ButUnSelectAll.Enabled = True
        Else
            ButDelete.Enabled = False
            ButSelectAll.Enabled = False
            ButUnSelectAll.Enabled = False
        End If
    End Sub

    Private Sub ButSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSelectAll.Click
        Dim i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub ButUnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButUnSelectAll.Click
        Dim i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub ButDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButDelete.Click
        Dim i As Integer
        ' Delete
        For i = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(i) Then
                Dim cf As LMWebCreatorCommon.Analysis.FindUnusedWebFiles.CFile = CType(CheckedListBox1.Items(i), LMWebCreatorCommon.Analysis.FindUnusedWebFiles.CFile)
                Try
                    Dim attributes As IO.FileAttributes = IO.File.GetAttributes(cf.Filename)
                    ' The read-only flag is cleared first because File.Delete refuses read-only
                    ' files.
                    If (attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                        attributes = attributes And (Not IO.FileAttributes.ReadOnly)
                        IO.File.SetAttributes(cf.Filename, attributes)
                    End If
                    IO.File.Delete(cf.Filename)
                Catch ex As Exception
                    ' On any failure the file stays in the finder's map, so it shows up again
                    ' after the refresh.
                    MsgBox("Access denied : " + cf.Filename)
                    Continue For
                End Try
                Dim old As LMWebCreatorCommon.Analysis.FindUnusedWebFiles.CFile = Nothing
                ' The map is keyed by full file name. After the loop, UpdateCheckBox rebuilds the
                ' list from what remains, and check marks go back to the prefix defaults.
                finder.m_cfilesToFind.TryRemove(cf.Filename, old)
            End If
        Next i
        ' Update
        UpdateCheckBox()
    End Sub

    Public Sub SaveWindowState()
        If m_loadingReg Then
            Return
        End If
        Dim cle As String = m_regKeyBase + "Environnement\FormOptimize"
        ' The key is opened writable and created if it is missing. If creation fails, nothing is
        ' saved.
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(cle, True)

        If key Is Nothing Then
            key = Registry.CurrentUser.CreateSubKey(cle)
            If key Is Nothing Then
                Return
            End If
        End If

        ' A StartPosition of 0 means Manual, so the next load places the form at the stored X and
        ' Y.
        key.SetValue("StartPosition", 0)
        key.SetValue("WindowState", CInt(Me.WindowState))

        ' Bounds are stored only in the Normal state, so a maximized or minimized window keeps its
        ' last normal bounds.
        If Me.WindowState = FormWindowState.Normal Then
            key.SetValue("Width", Me.Width)
            key.SetValue("Height", Me.Height)
            key.SetValue("X", Me.Location.X)
            key.SetValue("Y", Me.Location.Y)
        End If
        key.Close()
    End Sub

    Public Sub LoadWindowState()
        m_loadingReg = True
        Dim cle As String = m_regKeyBase & "Environnement\FormOptimize"
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(cle, True)

        If key Is Nothing Then
            ' CenterParent is used only when no key exists yet. A freshly created key has no
            ' values, so every read below falls back to the form's current values.
            Me.StartPosition = FormStartPosition.CenterParent
            key = Registry.CurrentUser.CreateSubKey(cle)
            If key Is Nothing Then
                m_loadingReg = False
                Return
            End If
        End If

        Me.StartPosition = CInt(key.GetValue("StartPosition", CInt(Me.StartPosition)))
        Me.Width = CInt(key.GetValue("Width", Me.Width))
        Me.Height = CInt(key.GetValue("Height", Me.Height))
        Me.Location = New Point(CInt(key.GetValue("X", Me.Location.X)), CInt(key.GetValue("Y", Me.Location.Y)))
        ' The window state is applied after the bounds, so restoring from maximized goes back to
        ' the stored size.
        Me.WindowState = CInt(key.GetValue("WindowState", Me.WindowState))
        key.Close()
        LMWebCreatorKernelRes11.VBHelpers.ForceOnScreen(Me)
        m_loadingReg = False
    End Sub

    Private Sub FormSiteOptimazationNew_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        finder.Cancel()
    End Sub

    Private Async Function Process() As Task
        LMWebCreatorCommon.Context.CoreCtx.DebugLog("Start Optimization Process")
        ' The list must be built before GetCount, so the maximum reflects it; the counter is reset
        ' before the comparison starts.
        finder.MountList()

        m_progress_value = 0
        m_progress_max = finder.GetCount()
        Await finder.CheckList()

        ' ProcessCompleted changes controls, so it is routed through InvokeOrNot after the awaited
        ' check.
        Me.InvokeOrNot(AddressOf Me.ProcessCompleted)
        LMWebCreatorCommon.Context.CoreCtx.DebugLog("End Optimization Process")
    End Function

End Class
