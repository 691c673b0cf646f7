' Builds a help ribbon tab whose buttons open an about dialog, an update service, and
' documentation and hosting pages, and can switch its about button to a mobile look. ApplyMobile
' relies on the controls that InitializeComponent creates, so it should run only after
' construction.
Imports Elegant.Ui
Imports LMWebCreatorCommon.Context
Imports LMWebCreatorCommon
Imports LMObjectsFactoryCommon


Public Class RibHelpTab
#Region "Constructors"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region


#Region "Customize for product"
    Friend Sub ApplyMobile()
        Dim fI As System.IO.FileInfo = New System.IO.FileInfo(Application.ExecutablePath)
        ' The icon must sit beside the running executable; the Icon constructor throws if the file
        ' is missing.
        Dim i As Icon = New Icon(fI.Directory.FullName & "\mobile.ico")
        aboutRbnBtn.DefaultLargeImage = i.ToBitmap()
        i.Dispose()
        ' The image is replaced on every call, but the caption changes only when CoreCtx.IsMobile
        ' is true.
        If CoreCtx.IsMobile Then
            aboutRbnBtn.Text = "DALSATIX Mobile Creator"
        End If
    End Sub
#End Region

#Region "User events"
    Private Sub aboutRbnBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles aboutRbnBtn.Click
        Dim abtBox As FormAbout = New FormAbout()
        abtBox.m_Version = AppCtx.AssemblyVersion.ToString
        abtBox.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        abtBox.Dispose()
    End Sub
    Private Sub updatesRbnBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles updatesRbnBtn.Click
        Dim frm As FormUpdateService = New FormUpdateService(LMWebCreatorCommon.Context.AppCtx.BidonKernel, LMWebCreatorCommon.Context.AppCtx.Preference)
        frm.OpenBrowserUpdate()
    End Sub
    Private Sub helpcenterRbnBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles helpcenterRbnBtn.Click
        System.Diagnostics.Process.Start(links.Documentation)
    End Sub
    Private Sub tipsRbnBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tipsRbnBtn.Click
        System.Diagnostics.Process.Start(links.Hosting)
    End Sub

#End Region




End Class
