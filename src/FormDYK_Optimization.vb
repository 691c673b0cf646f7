' Stores a "do not show again" choice for an informational form in the current user's registry as
' an integer 0 or 1. The value sits under the kernel's key base plus "Environnement". On Load the
' stored flag is copied into the checkbox, and each later checkbox change writes it back through
' DontShow.
Imports LMWebCreatorKernelRes11
Imports Microsoft.Win32

Public Class FormDYK_Optimization
    Private m_kernel As LMHypKernelWrp11.CLMKernel

    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel)

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        m_kernel = kern

        LMInitControls(Me.Controls, m_kernel)
    End Sub

    Public Property DontShow() As Boolean
        Get
            ' If the key or value is missing, the failing calls are skipped and value stays 0, so
            ' the getter returns False.
            On Error Resume Next
            Dim regKeyBase As String
            Dim value As Integer
            value = 0

            m_kernel.GetRegKeyBase(regKeyBase)
            regKeyBase = regKeyBase & "Environnement"
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regKeyBase, False)
            value = (regkey.GetValue("NePasAfficherInfoSiteOptimazation"))
            regkey.Close()
            If value = 0 Then
                Return False
            Else
                Return True
            End If
        End Get


        Set(ByVal Value As Boolean)
            On Error Resume Next

            Dim regKeyBase As String
            m_kernel.GetRegKeyBase(regKeyBase)
            regKeyBase = regKeyBase & "Environnement"
            ' If the key does not exist, the SetValue and Close errors are skipped and nothing is
            ' stored.
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regKeyBase, True)
            If Value = True Then
                regkey.SetValue("NePasAfficherInfoSiteOptimazation", 1)
            Else
                regkey.SetValue("NePasAfficherInfoSiteOptimazation", 0)
            End If
            regkey.Close()
        End Set
    End Property

    Private Sub FormDYK_Optimization_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting Checked here raises CheckedChanged when the value differs, which writes the same
        ' flag back.
        Me.chkDontShow.Checked = Me.DontShow
    End Sub

    Private Sub chkDontShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDontShow.CheckedChanged
        Me.DontShow = Me.chkDontShow.Checked
    End Sub

End Class
