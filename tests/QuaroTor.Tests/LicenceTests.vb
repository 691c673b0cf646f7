Imports System.Reflection
Imports System.Windows.Forms
Imports LMWebCreatorCommon
Imports QuaroTor

' The licence dialogs refuse (the licence stays invalid) and the demo banner shows.
<Collection(AppCollection.Name)>
Public Class LicenceTests
    ''' <summary>
    ''' No document is needed, so the class keeps its own fixture field instead of inheriting
    ''' EditTestBase.
    ''' </summary>
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    ''' <summary>
    ''' The same reflection call as EditTestBase.Press, but Shared, so dialog callbacks can run it
    ''' on the form they are given.
    ''' </summary>
    Private Shared Sub RaiseClick(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Expected texts come from the application's resource strings, so the assertions follow
    ''' whichever language is loaded.
    ''' </summary>
    Private Shared Function Res(key As String) As String
        Return AppCtx.ResManString.GetString(key)
    End Function

    <Fact>
    Public Sub ExpiredTrialDialogOffersCloseAndStopsTheStart()
        Dim caption As String = Nothing
        ' The callback records the continue label's text and then clicks it. IsLimited must report
        ' True, the label must read the close string, and the licence must stay invalid.
        m_app.AnswerNextDialog(Sub(f)
                                   Dim demo As FormDemo = CType(f, FormDemo)
                                   caption = demo.LabelContinue.Text
                                   RaiseClick(demo.LabelContinue)
                               End Sub)
        Dim limited As Boolean = m_app.UIGet(Function() KernelCtx.Instance.IsLimited(New FormLoad(False)))
        Assert.True(limited)
        Assert.Equal(Res("RES_CLOSE"), caption)
        Assert.False(CoreCtx.LicenseIsValid)
    End Sub

    <Fact>
    Public Sub OnlineActivationWaitsForTheServiceAndSkipCloses()
        Dim checking As Boolean
        ' The check-connection panel must already be visible when the dialog is handed over. Skip
        ' then closes the dialog with Cancel.
        m_app.AnswerNextDialog(Sub(f)
                                   checking = CType(f, FormActivation2).panCheckCon.Visible
                                   RaiseClick(CType(f, FormActivation2).butSkip)
                               End Sub)
        Dim result As DialogResult = m_app.UIGet(Function()
                                                     Using f As New FormActivation2(KernelCtx.Licence, KernelCtx.BidonKernel, AppCtx.ResManApp)
                                                         Return f.ShowDialog(m_app.App)
                                                     End Using
                                                 End Function)
        Assert.True(checking)
        Assert.Equal(DialogResult.Cancel, result)
        Assert.False(CoreCtx.LicenseIsValid)
    End Sub

    ''' <summary>
    ''' An empty name gives the missing-information message. A filled name with these serial parts
    ''' gives the invalid-serial message.
    ''' </summary>
    <Theory>
    <InlineData("", "RES_ERM_MISSING_BASE_INFO")>
    <InlineData("Doe", "RES_ERM_REGINVALIDSERIAL")>
    Public Sub RegistrationOkRefuses(name As String, messageKey As String)
        ' The refusal's message box is answered OK, and its text is the last entry in Answered.
        m_app.AnswerNextDialog(DialogResult.OK)
        Dim result As DialogResult = m_app.UIGet(Function()
                                                     Using f As New FormRegister(KernelCtx.BidonKernel, KernelCtx.Licence, AppCtx.ResManApp)
                                                         f.TextName.Text = name
                                                         f.TextFirstName.Text = "John"
                                                         f.TextEmail.Text = "john@example.com"
                                                         f.TextSERIALNO2.Text = "1234"
                                                         f.TextSERIALNO3.Text = "5678"
                                                         RaiseClick(f.ButOK)
                                                         Return f.DialogResult
                                                     End Using
                                                 End Function)
        ' DialogResult stays None, so the refused form does not close itself.
        Assert.Equal(DialogResult.None, result)
        Assert.Contains(Res(messageKey), m_app.Answered.Last())
        Assert.False(CoreCtx.LicenseIsValid)
    End Sub

    <Fact>
    Public Sub RetrieveMyActivationShowsTheRefusal()
        Dim errors = m_app.Errors.Count
        Dim nested = Site.Nested.Count
        ' The login dialog is answered later. Inside it, the nested message box is answered OK
        ' while ButOK is pressed, and the login is then closed with Cancel.
        Site.AnswerLater(m_app, Sub(f)
                                    Dim login = CType(f, FormRegLogin)
                                    login.TextSERIALNO1.Text = "ABCD"
                                    login.TextSERIALNO2.Text = "1234"
                                    login.TextSERIALNO3.Text = "5678"
                                    login.TextEmail.Text = "john@example.com"
                                    Using Site.AnswerNested(login, DialogResult.OK)
                                        Site.Press(login.ButOK)
                                    End Using
                                    login.DialogResult = DialogResult.Cancel
                                End Sub)
        m_app.UI(Sub()
                     Using f As New FormRegister(KernelCtx.BidonKernel, KernelCtx.Licence, AppCtx.ResManApp)
                         ' The first link's click is raised through reflection as if it were
                         ' clicked, which opens the login dialog.
                         GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.LinkLabel1, {New LinkLabelLinkClickedEventArgs(f.LinkLabel1.Links(0))})
                     End Using
                 End Sub)
        ' Exactly one nested message must appear, it must hold the not-found string, and no error
        ' dialog may be added.
        Assert.Equal(nested + 1, Site.Nested.Count)
        Assert.Contains(Res("RES_SERIAL_EMAIL_NOTFOUND"), Site.Nested.Last())
        Assert.Equal(errors, m_app.Errors.Count)
        Assert.False(CoreCtx.LicenseIsValid)
    End Sub

    <Fact>
    Public Sub DemoBannerShowsNoDaysLeftAndItsCloseButtonHidesIt()
        ' Panel6 must hold exactly one demo bar. Its label reads zero days left, and its close
        ' button hides Panel6.
        Dim bar As UCDemoBar = m_app.UIGet(Function() m_app.App.Panel6.Controls.OfType(Of UCDemoBar)().Single())
        Try
            Assert.True(m_app.UIGet(Function() m_app.App.Panel6.Visible))
            Assert.Equal(Res("RES_DAYSLEFT1") & "0" & Res("RES_DAYSLEFT2"), m_app.UIGet(Function() bar.lblDaysLeft.Text))
            m_app.Click(bar.btnClose)
            Assert.False(m_app.UIGet(Function() m_app.App.Panel6.Visible))
        Finally
            ' The banner is shown again even when an assertion fails, so later tests find Panel6
            ' visible.
            m_app.UI(Sub() m_app.App.Panel6.Visible = True)
        End Try
    End Sub
End Class
