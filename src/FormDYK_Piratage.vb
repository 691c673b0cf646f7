''' <summary>
''' Shows a dialog whose checkbox lets the user stop it from appearing again, keeping that choice in
''' the current user's registry. The constructor keeps the kernel object and passes the controls to
''' it for language setup. DontShow reads and writes a 0/1 value under the kernel's registry base
''' plus "Environnement". Load copies the stored value into the checkbox, and each checkbox change
''' writes it straight back.
''' </summary>
Public Class FormDYK_Piratage
    Dim m_kernel As LMHypKernelWrp11.CLMKernel

    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel)
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_kernel = kern

        '' Init language
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls, m_kernel)

    End Sub

    Public Property DontShow() As Boolean
        Get
            Dim nResult As Boolean
            Dim strKey As String
            Dim objRegKey As Microsoft.Win32.RegistryKey
            Dim nValue As Integer = 0

            ' If the key or value is missing, the error is skipped and nValue stays 0, so the
            ' property returns False.
            On Error Resume Next

            m_kernel.GetRegKeyBase(strKey)
            strKey = strKey & "Environnement"
            objRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strKey, False)
            nValue = CInt(objRegKey.GetValue("NePasAfficherInfoPiratage"))
            objRegKey.Close()

            Dim strLanguage As String
            m_kernel.GetAppliactionLanguage(strLanguage)
            ' Any nonzero stored value counts as True, for example 1 or 2.
            If nValue = 0 Then
                nResult = False
            Else
                nResult = True
            End If

            Return nResult
        End Get
        Set(ByVal Value As Boolean)
            Dim strKey As String
            Dim objRegKey As Microsoft.Win32.RegistryKey

            On Error Resume Next

            m_kernel.GetRegKeyBase(strKey)
            strKey = strKey & "Environnement"
            ' The key is opened for writing but not created, so if it is absent the write fails
            ' and On Error Resume Next skips it.
            objRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strKey, True)

            If Value = True Then
                objRegKey.SetValue("NePasAfficherInfoPiratage", 1)
            Else
                objRegKey.SetValue("NePasAfficherInfoPiratage", 0)
            End If
            objRegKey.Close()

        End Set
    End Property

    Private Sub FormDYK_Piratage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If this differs from the designer's initial Checked state, CheckedChanged fires and
        ' writes the same value back.
        Me.chkDontShow.Checked = Me.DontShow
    End Sub

    Private Sub chkDontShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDontShow.CheckedChanged
        ' Each toggle is saved at once, with no separate confirm step.
        Me.DontShow = Me.chkDontShow.Checked
    End Sub
End Class
