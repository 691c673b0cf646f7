' Shows a splash window that can close at once or after a delay. For mobile builds it loads a
' mobile logo and icon from the executable's folder and gives the window a fixed title. Otherwise
' it puts the application name from resources into the designer title.
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorMenuRes11


Public Class FormLoad
 
 
    ''' <summary>
    ''' Milliseconds CloseEnd waits before closing; 0 closes immediately.
    ''' </summary>
    Public delay As Integer = 1000
    Private backgroundWorker1 As New System.ComponentModel.BackgroundWorker

    Public Sub New(ByVal ismobile As Boolean)
        InitializeComponent()
        ' InStrRev gives the 1-based position of the last separator. For "C:\App\x.exe" it gives
        ' 7, so Mid keeps "C:\App\" and the file becomes "C:\App\logo mobile.jpg".
        Dim index = InStrRev(Application.ExecutablePath, IO.Path.DirectorySeparatorChar)
        Dim fic = Mid(Application.ExecutablePath, 1, index) + "logo mobile.jpg"
        ' The logo follows the constructor argument, while the icon and title in FormLoad_Load
        ' follow CoreCtx.IsMobile().
        If (ismobile) Then
            PictureBox1.Image = System.Drawing.Image.FromFile(fic)
        End If

    End Sub


    Private Declare Function GetPrivateProfileInt Lib "kernel32.dll" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal _
         nDefault As Integer, ByVal lpFileName As String) As Integer


    Public Sub CloseEnd(Optional ByVal closeImmediately As Boolean = False)
        If (delay = 0 Or closeImmediately) Then
            Me.Close()
        Else
            ' The timer fires once: Timer1_Tick stops it before closing.
            Me.Timer1.Interval = delay
            Me.Timer1.Start()
        End If
    End Sub


    Public Overloads Sub HideAndPause()
        Me.Hide()
    End Sub

    Public Overloads Sub ShowAndResume()
        Me.Show()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Stop()
        Me.Close()
    End Sub

    Private Sub FormLoad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (LMWebCreatorCommon.CoreCtx.IsMobile()) Then
            Dim finfo = New System.IO.FileInfo(Application.ExecutablePath)
            Dim appIcon = System.Drawing.Icon.ExtractAssociatedIcon(finfo.Directory.FullName & "\mobile.ico")
            Me.Icon = appIcon
            Me.Text = "Mobile Creator"
        Else
            ' The designer title holds the placeholder "XXXXX", which is replaced with the
            ' application name resource.
            Me.Text = Replace(Me.Text, "XXXXX", AppCtx.ResManApp.GetString("RES_APPNAME"))
        End If
    End Sub

End Class
