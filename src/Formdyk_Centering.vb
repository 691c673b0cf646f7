' Backs a dialog's "don't show" checkbox with a per-user registry integer,
' NePasAfficherInfoCentering, stored under the kernel's registry base path plus "Environnement".
' The form loads the value into the checkbox, and each checkbox change writes it back.
Imports Microsoft.Win32

Public Class FormDYK_Centering
    Dim m_kernel As LMHypKernelWrp11.CLMKernel
    Dim m_ResMan As System.Resources.ResourceManager = New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly) ' Current 
    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel)

        ' Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_kernel = kern
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls, m_kernel)
    End Sub

    Public Property DontShow() As Boolean
        Get
            ' If the key is missing, regkey is Nothing and the failing calls are skipped. Val then
            ' stays 0, so the property returns False.
            On Error Resume Next
            Dim strPath As String
            Dim Val As Integer = 0
            m_kernel.GetRegKeyBase(strPath)
            strPath = strPath + "Environnement"
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strPath, False)
            Val = CInt(regkey.GetValue("NePasAfficherInfoCentering"))
            regkey.Close()
            Dim strLanguage As String
            m_kernel.GetAppliactionLanguage(strLanguage)
            ' Any nonzero stored value, not just 1, reads as True.
            If Val = 0 Then
                DontShow = False
            Else
                DontShow = True
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' If the key cannot be opened, the failing calls are skipped and nothing is stored.
            On Error Resume Next
            Dim strPath As String
            m_kernel.GetRegKeyBase(strPath)
            strPath = strPath + "Environnement"
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strPath, True)
            If Value Then
                regkey.SetValue("NePasAfficherInfoCentering", 1)
            Else
                regkey.SetValue("NePasAfficherInfoCentering", 0)
            End If
            regkey.Close()
        End Set
    End Property

    Private Sub FormDYK_DPICentering_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If this changes Checked, CheckedChanged fires and writes the same value straight back.
        chkDontShow.Checked = DontShow
    End Sub

    Private Sub chkDontShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDontShow.CheckedChanged
        DontShow = chkDontShow.Checked
    End Sub
End Class
