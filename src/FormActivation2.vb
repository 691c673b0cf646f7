' Runs an online check when the form opens and drives a progress bar from a timer while it waits.
' DoActivate starts the asynchronous CheckOk call and the timer, then stores the awaited result in
' _isOk. Timer1_Tick reads that flag and the elapsed time. Once the check succeeds and at least
' SKIP_TIMEOUT has passed, it shows FormRegister and closes the form with OK. After CHK_TIMEOUT
' the form closes without registering, and if the check throws, the offline panel is shown
' instead.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Class FormActivation2
    ''' <summary>
    ''' Milliseconds of elapsed time after which the tick handler closes the form; also used as the
    ''' progress bar maximum.
    ''' </summary>
    Private Const CHK_TIMEOUT As Integer = 15000
    ''' <summary>
    ''' Minimum milliseconds to wait before showing the registration dialog, even if the check
    ''' finished sooner.
    ''' </summary>
    Private Const SKIP_TIMEOUT As Integer = 2000
    ''' <summary>
    ''' Environment.TickCount baseline, taken just before Timer1 starts.
    ''' </summary>
    Private m_start As Integer = 0
    Private m_lic As LMHypAppWRP11.CLMLicence
    Dim m_ResMan As New Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    Dim m_ResMan2 As Resources.ResourceManager
    Dim m_ResManApp As Resources.ResourceManager

    Dim BatchMin As Long = 0
    Dim BatchMax As Long = 9999
    Dim m_kernel As LMHypKernelWrp11.CLMKernel
    Dim szdiff As Size
    ''' <summary>
    ''' Holds the awaited CheckOk result and is read by each timer tick.
    ''' </summary>
    Private _isOk As Boolean


    Public Sub New(ByVal lic As LMHypAppWRP11.CLMLicence, ByRef kern As LMHypKernelWrp11.CLMKernel, resManApp As Resources.ResourceManager)
        MyBase.New()

        InitializeComponent()
        m_ResManApp = resManApp

        Dim b As New IO.FileInfo(Application.ExecutablePath)

        m_ResMan2 = New Resources.ResourceManager("QuaroTor.webcreator", Me.GetType().Assembly)
        m_lic = lic
        m_kernel = kern

        Dim t As String = m_lic.GetCode()
        Dim code As String = ""
        Dim x As Integer
        For x = 1 To t.Length
            code += Mid(t, x, 1)
            If x Mod 78 = 0 Then code += vbCrLf
        Next

        Dim language As String
        m_kernel.GetAppliactionLanguage(language)
        language = UCase(Mid(language, 1, 2))

        ' DoActivate is Async Sub, so it returns here once it reaches a pending Await, and the
        ' constructor carries on.
        DoActivate()
        Dim InstallDir = InStrRev(Application.ExecutablePath, IO.Path.DirectorySeparatorChar)
        Dim strimage = Mid(Application.ExecutablePath, 1, InstallDir) + "logo mobile small.jpg"


        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            PictureBox2.Image = Image.FromFile(strimage)
        End If

    End Sub

    Sub ResizeForSplash()
        Me.Close()
    End Sub

    Private Sub DoClose()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Sub ResizeForContents(ByVal force As Boolean)
        Me.CenterToScreen()
    End Sub

    Private Sub butSkip_Click(sender As Object, e As EventArgs) Handles butSkip.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fire-and-forget: the completion handler is empty and nothing waits for the worker.
    ''' </summary>
    Private Sub TransferDemoAccount()
        Dim _bwMain As BackgroundWorker = New BackgroundWorker With {
            .WorkerSupportsCancellation = True
            }

        AddHandler _bwMain.DoWork, AddressOf TransferDemoAccountWork
        AddHandler _bwMain.RunWorkerCompleted, AddressOf bHandler

        _bwMain.RunWorkerAsync()

    End Sub

    Private Sub TransferDemoAccountWork(sender As Object, e As DoWorkEventArgs)
        Try
            ' Exceptions are swallowed, so a failed transfer has no visible effect.
            Dim webServMan As New LMWebCreatorKernelRes11.WebServicesManager(m_kernel)
            webServMan.TransferDemoAccount()
        Catch ex As Exception
        End Try

    End Sub
    Private Sub bHandler(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)


    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' For example, diff = 3000 with _isOk True opens the dialog, while diff = 16000 closes the
        ' form.
        Dim diff As Integer = Environment.TickCount - m_start
        'set progress bar
        Try
            ProgressBar1.Value = diff
        Catch

        End Try
        If diff > CHK_TIMEOUT Then
            butSkip_Click(Nothing, Nothing)
            Exit Sub
        End If


        ' Because _isOk stays False until the await completes, the dialog appears at whichever
        ' comes later: 2 s, or the response.
        If Me._isOk And diff >= SKIP_TIMEOUT Then
            CloseInternetCheck()
            Dim dlg = New FormRegister(Me.m_kernel, Me.m_lic, Me.m_ResManApp)
            Me.Visible = False
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                TransferDemoAccount()
            End If


            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Clearing _isOk and stopping the timer keeps later ticks from opening the dialog again.
    ''' </summary>
    Private Sub CloseInternetCheck()
        Timer1.Stop()

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = CHK_TIMEOUT
        ProgressBar1.Value = CHK_TIMEOUT
        Me._isOk = False
        Me.m_start = 0

        Timer1.Stop()


    End Sub

    Private Async Sub DoActivate()
        Me.panCheckCon.Visible = True
        Me.panOffline.Visible = False
        Me.ResizeForContents(False)

        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = CHK_TIMEOUT
        Me.ProgressBar1.Value = 0
        Me._isOk = False


        Me.Invalidate()
        Me.Refresh()

        Try
            Dim res As LMWebCreatorKernelRes11.ApiClient = New LMWebCreatorKernelRes11.ApiClient()
            Dim isOk As Task(Of Boolean) = res.CheckOk()

            ' The baseline is taken after the request has started, and the timer starts before the
            ' await, so the bar moves while waiting.
            m_start = Environment.TickCount

            Timer1.Start()


            Me._isOk = Await isOk

        Catch ex As Exception


            ' Stops the timer before switching to the offline panel, so the timeout does not close
            ' that view.
            Me.CloseInternetCheck()

            Me.panCheckCon.Visible = False
            Me.panOffline.Visible = True
            Me.ResizeForContents(False)

            Exit Sub
        End Try
        Me.ResizeForContents(False)

    End Sub

End Class
