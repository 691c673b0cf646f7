''' <summary>
''' Shows the application's About dialog. The constructor gathers the kernel, the language and the
''' licence from shared contexts, builds the title and the application name from resources, and
''' loads a mobile logo from the executable's folder when running as mobile. Licence details are
''' filled in only on the first activation, guarded by a flag. Link labels open their own text,
''' Escape and Return close the dialog, and the buy button opens a purchase address whose country
''' code depends on the language.
''' </summary>
Public Class FormAbout
    Inherits System.Windows.Forms.Form

#Region "Membres"
    Public m_licence As LMHypAppWRP11.CLMLicence
    Public m_kernel As LMHypKernelWrp11.CLMKernel
    Public m_Version As String
    Public m_ServicePack As String

    ''' <summary>
    ''' Set on the first activation so that FillAbout runs only once for this form.
    ''' </summary>
    Private m_initialise As Boolean = False
    Public m_ResMan As New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
#End Region

#Region "Envent handles"
    Public Sub New()
        InitializeComponent()
        m_kernel = KernelCtx.BidonKernel
        m_lang = AppCtx.Lang
        m_licence = KernelCtx.Licence

        Label1.Text = AppCtx.ResManApp.GetString("RES_APPNAME")

        ' The title is the "about" menu string with %PRODUCTNAME% replaced by the application name
        ' and "&" removed, because in a menu caption the ampersand marks the access key.
        Me.Text = Replace(Replace(AppCtx.ResManApp.GetString("RES_MENU_HELP_ABOUT"), _
                                 "%PRODUCTNAME%", AppCtx.ResManApp.GetString("RES_APPNAME")), "&", "")

        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls, m_kernel)
        ' InStrRev gives the 1-based position of the last separator, and Mid keeps everything up
        ' to it, so "C:\App\x.exe" becomes "C:\App\" before the logo file name is appended.
        Dim PosB As Object = InStrRev(Application.ExecutablePath, IO.Path.DirectorySeparatorChar)
        Dim strLogoPath As Object = Mid(Application.ExecutablePath, 1, PosB) + "logo mobile small.jpg"
        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            PictureBox1.Image = System.Drawing.Image.FromFile(strLogoPath)
        End If

    End Sub


    Private Sub FireLink(ByVal link As String)
        ' Any text containing "@" is treated as an email address and prefixed with mailto:.
        ' Anything else goes to the shell unchanged.
        If link.IndexOf("@") <> -1 Then
            System.Diagnostics.Process.Start("mailto:" + link)
        Else
            System.Diagnostics.Process.Start(link)
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        FireLink(LinkLabel2.Text)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        FireLink(LinkLabel3.Text)
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        FireLink(LinkLabel4.Text)
    End Sub

    Private Sub ButOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOk.Click
        Close()
    End Sub

    Private Sub FillAbout()
        LabelLicenseName.Text = m_licence.GetLicenceeName()
        LabelLicenseCIE.Text = m_licence.GetLicenceeCompany()
        LabelSerialNumber.Text = m_licence.GetSerialNumber()
        LabelVersion.Text = m_Version + AppCtx.BetaSuffix

        ' The designer text holds "XX" as a placeholder for the days remaining. After this
        ' replacement the placeholder is gone, which is one reason this must not run twice.
        Dim s As String = LabelTimeLeft.Text.Replace("XX", m_licence.GetDaysLeft())
        LabelTimeLeft.Text = s
        s = LabelTimeBomb.Text.Replace("XX", m_licence.GetDaysLeft())
        LabelTimeBomb.Text = s

        ' A result of 0 is treated as unlicensed, which shows the demo panel and the buy button.
        ' Any other value shows the registration details.
        If (m_licence.IsValid(False) = 0) Then
            LabelLicensedTo.Hide()
            PanelRegisted.Hide()
            PanelDemo.Show()
            btnBuyNow.Show()
        Else
            LabelLicensedTo.Show()
            PanelRegisted.Show()
            PanelDemo.Hide()
            btnBuyNow.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Filling waits for activation and requires a licence. If m_licence is Nothing, nothing is
    ''' filled and the flag stays false.
    ''' </summary>
    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        If (m_licence IsNot Nothing) Then
            If (Not m_initialise) Then
                m_initialise = True
                FillAbout()
                PictureBox2.Image = ImageList1.Images.Item(0)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Return is routed through the OK handler with Nothing arguments, which only closes the form.
    ''' Other keys fall through to the base handling.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.Escape Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Return Then
            ButOk_Click(Nothing, Nothing)
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#Region "Variables"
    Private m_lang As String
#End Region

Private Sub btnBuyNow_Click(sender As System.Object, e As System.EventArgs) Handles btnBuyNow.Click
    Dim BaseBuyNow As String = VBHelpers.GetBuyNowUrl()
    Dim countryCode As String = "us"
    ' m_lang needs at least two characters or Substring throws. Any language starting with "fr"
    ' maps to "fr", and all others map to "us".
    If (m_lang.Substring(0, 2) = "fr") Then
        countryCode = "fr"
    End If
    VBHelpers.FireURL(BaseBuyNow + "&countrycode=" + countryCode)
End Sub
End Class
