' A Windows Forms dialog that scans a site's web files on a background worker and then lets the
' user tick found files and delete them. On first activation the form starts BackgroundWorker1,
' whose DoWork runs Process: the shared ClassProcessWebFilesNew instance builds its list with
' MountList and then checks it with CheckList. Each FileCompareEvent bumps a counter that is
' reported to the UI thread. When the worker completes, the two file lists held by cpwf fill the
' checked list box. Window bounds and state persist in a registry key under the kernel's base key,
' restored in the constructor and saved on close or cancel.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32

Public Class FormSiteOptimazationNew

#Region "Public Members"


#End Region

#Region "Private Members"
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    ''' <summary>
    ''' Set during LoadWindowState so that SaveWindowState, which tests it, writes nothing while the
    ''' restored values are being applied.
    ''' </summary>
    Private m_loadingReg As Boolean = False

    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag keeps the worker from being
    ''' started more than once.
    ''' </summary>
    Private m_init As Boolean = False

    Friend WithEvents cpwf As ClassProcessWebFilesNew

    ''' <summary>
    ''' These three fields are written on the worker thread through Process and the file event
    ''' handler, and read by ProgressChanged on the UI thread.
    ''' </summary>
    Private m_progress_max As Integer = 0
    Private m_progress_value As Integer = 0
    Private m_progress_text As String = ""
#End Region

#Region "Constructors & Destructor"

    Sub New(ByVal kernel As LMHypKernelWrp11.CLMKernel)

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()


        m_kernel = kernel
        ' m_kernel must be assigned first, because LoadWindowState does nothing when it is
        ' Nothing.
        LoadWindowState()
        If (LMWebCreatorCommon.CoreCtx.IsMobile) Then
            Dim fi As New IO.FileInfo(Application.ExecutablePath)
            ' The icon file is looked up in the folder that holds the running executable.
            Me.Icon = New Icon(fi.Directory.FullName + "\mobile.ico")
        End If


        cpwf = New ClassProcessWebFilesNew(m_kernel)
    End Sub

#End Region

#Region "Public Methods"

    Public Function SaveWindowState() As Object
        If m_kernel IsNot Nothing AndAlso Not m_loadingReg Then
            Dim keyName As String
            m_kernel.GetRegKeyBase(keyName)
            keyName += "Environnement\FormOptimize"
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyName, True)
            If key Is Nothing Then
                key = Registry.CurrentUser.CreateSubKey(keyName)
                If key Is Nothing Then
                    Return Nothing
                End If
            End If
            ' 0 is FormStartPosition.Manual, so the next load places the form at the saved X and
            ' Y.
            key.SetValue("StartPosition", 0)
            key.SetValue("WindowState", CInt(Me.WindowState))
            ' Bounds are saved only in Normal state, so a maximized or minimized size never
            ' replaces the restored size.
            If Me.WindowState = FormWindowState.Normal Then
                key.SetValue("Width", Me.Width)
                key.SetValue("Height", Me.Height)
                key.SetValue("X", Me.Location.X)
                key.SetValue("Y", Me.Location.Y)
            End If
            key.Close()
        End If
        Return Nothing
    End Function

    Public Function LoadWindowState() As Object
        If m_kernel IsNot Nothing Then
            m_loadingReg = True
            Dim keyName As String
            m_kernel.GetRegKeyBase(keyName)
            keyName += "Environnement\FormOptimize"
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyName, True)
            If key Is Nothing Then
                ' On the first run the key is new and empty, so every GetValue below falls back to
                ' its default and the form stays centred on its parent.
                Me.StartPosition = FormStartPosition.CenterParent
                key = Registry.CurrentUser.CreateSubKey(keyName)
                If key Is Nothing Then
                    m_loadingReg = False
                    Return Nothing
                End If
            End If
            Me.StartPosition = CType(CInt(key.GetValue("StartPosition", FormStartPosition.CenterParent)), FormStartPosition)
            Me.Width = CInt(key.GetValue("Width", Me.Width))
            Me.Height = CInt(key.GetValue("Height", Me.Height))
            Me.Location = New Point(CInt(key.GetValue("X", Me.Location.X)), CInt(key.GetValue("Y", Me.Location.Y)))
            ' The window state is applied after the bounds, so the size and location set above
            ' become the restored bounds behind a maximized window.
            Me.WindowState = CType(CInt(key.GetValue("WindowState", FormWindowState.Normal)), FormWindowState)
            key.Close()
            LMWebCreatorKernelRes11.VBHelpers.ForceOnScreen(Me)
            m_loadingReg = False
        End If
        Return Nothing
    End Function

#End Region

#Region "Internal Methods"

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Raised from cpwf while the worker runs. Each event adds one, so with GetCount returning 50
    ''' the bar reaches its maximum after 50 events. An empty name keeps the previous text.
    ''' </summary>
    Private Sub cpwf_DiskFileFoundedEvent(ByVal [file] As String) Handles cpwf.FileCompareEvent
        m_progress_value += 1
        If ([file] <> "") Then
            If (m_progress_text <> TVerify.Text + [file]) Then
                m_progress_text = TVerify.Text + [file]
            End If
        End If

        ' The value passed is a running count, not a percentage, and ProgressChanged uses it
        ' directly against m_progress_max.
        Me.BackgroundWorker1.ReportProgress(m_progress_value)
    End Sub

    ''' <summary>
    ''' Closing also raises the exit flag, so a scan still running is asked to stop.
    ''' </summary>
    Private Sub FormSiteOptimazationNew_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ButCancel_Click(Nothing, Nothing)
    End Sub

    Private Sub ButOK_Click(sender As System.Object, e As System.EventArgs) Handles ButClose.Click
        SaveWindowState()
        cpwf.CleanEmptyFolders()
        Me.Close()
    End Sub
    Private Sub ButCancel_Click(sender As System.Object, e As System.EventArgs) Handles ButCancel.Click
        SaveWindowState()
        ' This only requests a stop through the flag. The worker keeps running until cpwf returns.
        cpwf.m_mustexit = True

    End Sub

    Private Sub Process()


        cpwf.m_mustexit = False
        cpwf.MountList()

        ' If cancel was pressed during MountList, CheckList is skipped and the counters keep their
        ' earlier values.
        If (Not cpwf.m_mustexit) Then

            ' The count is reset after MountList, so any events raised while the list was being
            ' built are discarded.
            m_progress_value = 0
            m_progress_max = CInt(cpwf.GetCount())
            cpwf.CheckList()
        End If


    End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        If Not m_init Then
            m_init = True
            Me.BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Process()


    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' For example, ProgressBar.Value throws ArgumentOutOfRangeException when the count exceeds
        ' the maximum, and this error handling skips that line. Maximum is set first so the value
        ' is checked against the current total.
        On Error Resume Next
        TInfo.Text = m_progress_text

        ProgressBar1.Maximum = m_progress_max
        ProgressBar1.Value = e.ProgressPercentage

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        On Error Resume Next
        TInfo.Text = TTerminated.Text
        ProgressBar1.Value = ProgressBar1.Maximum
        ButClose.Enabled = True
        ButCancel.Visible = False

        ' The lists are read only after the worker has finished, never while it is still filling
        ' them.
        UpdateCheckBox()

    End Sub

    Private Sub UpdateCheckBox()
        CheckedListBox1.Items.Clear()

        For Each c As ClassProcessWebFilesNew.CFile In cpwf.m_cfilesToParseAndToFind

            ' Each title is rebuilt from the file name, so repeated refreshes never add the
            ' read-only suffix twice.
            c.title = c.filename
            Dim attr = File.GetAttributes(c.filename)
            If (attr And IO.FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                c.title += "  " + LabelReadOnly.Text
            End If
            CheckedListBox1.Items.Add(c)
        Next
        For Each c As ClassProcessWebFilesNew.CFile In cpwf.m_cfilesToFind
            c.title = c.filename
            Dim attr = File.GetAttributes(c.filename)
            If (attr And IO.FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                c.title += "  " + LabelReadOnly.Text
            End If
            CheckedListBox1.Items.Add(c)
        Next

        If (CheckedListBox1.Items.Count > 0) Then
            Me.ButDelete.Enabled = True
            Me.ButSelectAll.Enabled = True
            Me.ButUnSelectAll.Enabled = True
        Else
            Me.ButDelete.Enabled = False
            Me.ButSelectAll.Enabled = False
            Me.ButUnSelectAll.Enabled = False
        End If

    End Sub

    Private Sub ButSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles ButSelectAll.Click
        Dim i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub ButUnSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles ButUnSelectAll.Click
        Dim i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub ButDelete_Click(sender As System.Object, e As System.EventArgs) Handles ButDelete.Click

        Dim i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(i) Then
                Dim rf As ClassProcessWebFilesNew.CFile = CType(CheckedListBox1.Items(i), ClassProcessWebFilesNew.CFile)
                Try
                    Dim attr As FileAttributes
                    attr = File.GetAttributes(rf.filename)

                    ' File.Delete throws on a read-only file, so the read-only attribute is
                    ' cleared first.
                    If (attr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        attr = attr And Not FileAttributes.ReadOnly
                        File.SetAttributes(rf.filename, attr)

                    End If
                    File.Delete(rf.filename)
                Catch ex As Exception
                    MsgBox("Access denied : " + rf.filename)
                    ' A failed file stays in cpwf's lists and therefore appears again after the
                    ' refresh.
                    Continue For
                End Try
                ' Items are removed from cpwf's lists rather than from the box, so loop indices
                ' stay valid. The box is then rebuilt from those lists below.
                cpwf.RemoveFileInList(rf.filename)
            End If
        Next
        UpdateCheckBox()
    End Sub
#End Region

End Class
