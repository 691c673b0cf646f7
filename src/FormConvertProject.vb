' A modal progress dialog that, once first activated, runs a background worker which deletes
' generated files under the kernel's web path, counts the .pag files under the given folder tree,
' then loads and re-saves each page through the document form. The worker writes progress text
' into fields, and ProgressChanged copies them to labels on the UI thread. Cancel only raises a
' flag that the worker polls between steps. The worker stores its outcome in m_result, and
' RunWorkerCompleted turns that into the dialog's DialogResult.
Imports LMWebCreatorCommon
Imports System.IO

Public Class FormConvertProject
    ''' <summary>
    ''' Total .pag count, used as the denominator for the percentage; m_current counts pages started
    ''' so far.
    ''' </summary>
    Private m_max As Integer = 0
    Private m_current As Integer = 0
    ''' <summary>
    ''' Set on the UI thread by the Cancel button and polled by the worker at each step.
    ''' </summary>
    Private m_mustexit As Boolean = False
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_fdoc As FormDocument
    Private m_dir As DirectoryInfo
    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag keeps the worker from being
    ''' started twice.
    ''' </summary>
    Private m_init As Boolean = False
    ''' <summary>
    ''' Written by the worker and read in ProgressChanged, because ReportProgress(0) carries no data
    ''' of its own.
    ''' </summary>
    Private m_progress_text As String = ""
    Private m_progress_pcnt As String = ""
    ' Set by the worker; RunWorkerCompleted applies it to the dialog on the UI thread.
    Private m_result As DialogResult = Windows.Forms.DialogResult.Cancel
    ''' <summary>
    ''' Grows by one entry per saved page and holds the HTML file produced for it.
    ''' </summary>
    Private m_files() As FileInfo

    <CLSCompliant(False)> _
    Public Sub New(ByVal form As FormDocument, ByVal kernel As LMHypKernelWrp11.CLMKernel, ByVal dir As DirectoryInfo)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        If CoreCtx.IsMobile Then
            Dim exeFile As FileInfo = New FileInfo(Application.ExecutablePath)
            Me.Icon = New Icon(exeFile.Directory.FullName + "\mobile.ico")
        End If
        m_kernel = kernel
        m_fdoc = form
        m_dir = dir

    End Sub

    ''' <summary>
    ''' Counts .pag files recursively, for example 2 in the root plus 3 in one subfolder gives 5. It
    ''' returns Nothing for a missing folder, which the Integer cast in Process turns into 0.
    ''' </summary>
    Private Function CountFilesinFolders(ByVal startdir As DirectoryInfo) As Object
        If startdir.Exists Then
            Dim nbFiles As Object = 0
            Dim dir As DirectoryInfo
            For Each dir In startdir.GetDirectories
                nbFiles = nbFiles + CountFilesinFolders(dir)
            Next
            Dim file() As FileInfo = startdir.GetFiles("*.pag")
            nbFiles = nbFiles + file.Length
            Return nbFiles
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Handles this folder's pages first, saves the project, then recurses into subfolders. A False
    ''' result, from cancellation or a missing folder, aborts the whole conversion.
    ''' </summary>
    Private Function ConvertPage(ByVal form As FormDocument, ByVal startdir As DirectoryInfo) As Boolean
        If startdir.Exists Then
            Dim file As FileInfo, dir As DirectoryInfo
            Dim page As LMHypPageWRP11.CLMPage
            For Each file In startdir.GetFiles("*.pag")
                If m_mustexit Then
                    Return False
                End If
                ' The percentage is taken before m_current is incremented, so it shows pages
                ' already done: with m_max = 4 the first page shows 0 % and the fourth shows 75 %.
                m_progress_pcnt = Format(CType(m_current / m_max * 100, Double), "0") & " %"
                m_progress_text = file.Name
                m_current += 1
                BackgroundWorker1.ReportProgress(0)
                If m_mustexit Then
                    Return False
                End If
                ' Empty files are logged and skipped, but they were still counted toward progress.
                If file.Length > 0 Then
                    Try
                        form.m_document.LoadFile(file.FullName)
                    Catch ex As Exception
                        ' A page that fails to load is unloaded and skipped without stopping the
                        ' run.
                        form.m_kernel.ClearLoadedFile()
                        Continue For
                    End Try

                    form.m_kernel.GetObjectFromName(m_kernel.GetPageObjectName(), page)
                    BackgroundWorker1.ReportProgress(0)
                    If m_mustexit Then
                        Return False
                    End If
                    If Not page Is Nothing Then
                        Dim ext As String
                        CType(page, LMHypPageWRP11.ILMPage).GetWebExtension(ext)
                        ' A page with no web extension gets .html before saving, so the HTML name
                        ' read afterwards includes it.
                        If ext = "" Then
                            CType(page, LMHypPageWRP11.ILMPage).SetWebExtension(".html")
                        End If
                        Try
                            form.Context.SavePage()
                        Catch e As Exception
                            ' A failed save unloads the page and rethrows, which ends DoWork and
                            ' reaches RunWorkerCompleted as e.Error.
                            form.m_kernel.ClearLoadedFile()
                            Throw
                        End Try
                        Dim pathfilename As String = Nothing
                        form.m_kernel.GetCurrentHTMLName(pathfilename)
                        If m_files Is Nothing Then
                            ReDim m_files(0)
                            m_files(0) = New FileInfo(pathfilename)
                        Else
                            ' This enlarges the array by one: at length 2 the upper bound becomes
                            ' 2, giving length 3 with the new slot at index 2.
                            ReDim Preserve m_files(m_files.Length)
                            m_files(m_files.Length - 1) = New FileInfo(pathfilename)
                        End If
                        form.m_kernel.ClearLoadedFile()
                    Else
                        LMWebCreatorKernelRes11.VBHelpers.WriteInitLogMessage(file.FullName & " failed to load", False)
                    End If
                Else
                    LMWebCreatorKernelRes11.VBHelpers.WriteInitLogMessage(file.FullName & " is empty (0 bytes!)", False)
                End If

            Next

            ' The project is saved once per folder, after that folder's pages.
            form.Context.SaveProject()
            For Each dir In startdir.GetDirectories
                If Not ConvertPage(form, dir) Then
                    Return False
                End If
            Next
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Removes files named ~gen_* and _gen_* from the subfolders first, then from this folder, and
    ''' stops early on cancellation.
    ''' </summary>
    Private Sub DeleteGenFiles(ByVal startdir As DirectoryInfo)
        If startdir.Exists AndAlso Not m_mustexit Then
            BackgroundWorker1.ReportProgress(0)

            Dim dir As DirectoryInfo
            For Each dir In startdir.GetDirectories
                DeleteGenFiles(dir)
            Next

            Dim file As FileInfo
            For Each file In startdir.GetFiles("~gen_*")
                If m_mustexit Then
                    Exit Sub
                End If
                BackgroundWorker1.ReportProgress(0)
                file.Delete()
            Next
            For Each file In startdir.GetFiles("_gen_*")
                If m_mustexit Then
                    Exit For
                End If
                BackgroundWorker1.ReportProgress(0)
                file.Delete()
            Next

        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Generated files are deleted first, and the count must come before
    ''' ConvertPage because m_max feeds the percentage.
    ''' </summary>
    Private Sub Process()
        Dim dirWWW As DirectoryInfo = New DirectoryInfo(m_kernel.WebPath)
        DeleteGenFiles(dirWWW)
        BackgroundWorker1.ReportProgress(0)
        If m_mustexit Then
            m_result = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        m_max = CType(CountFilesinFolders(m_dir), Integer)
        BackgroundWorker1.ReportProgress(0)
        If m_mustexit Then
            m_result = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        If Not ConvertPage(m_fdoc, m_dir) Then
            m_result = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        m_result = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub FormConvertProject_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not m_init Then
            m_init = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' The dialog does not close here; it closes only when the worker finishes and a result is
    ''' assigned.
    ''' </summary>
    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        m_mustexit = True
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Process()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so touching the labels here is allowed, unlike in the worker.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        LabelPrcnt.Text = m_progress_pcnt
        LabelFile.Text = m_progress_text
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' A worker exception is logged and the dialog is cancelled. Assigning DialogResult closes
        ' a modal form.
        If e.Error IsNot Nothing Then
            LMWebCreatorKernelRes11.VBHelpers.WriteInitLogMessage(e.Error.Message, False)
            DialogResult = Windows.Forms.DialogResult.Cancel
        ElseIf m_result <> Windows.Forms.DialogResult.Cancel Then
            ' Shows 100 % on success, because the last value reported was computed before the
            ' final page.
            LabelPrcnt.Text = "100 %"
            LabelFile.Text = ""
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub


End Class
