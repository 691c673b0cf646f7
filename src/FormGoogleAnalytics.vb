' Lets the user edit the Google Analytics values of a project and of one of its pages, and keeps
' the dialog's window placement in the current user's registry between sessions. The constructor
' gets the kernel from the project and then restores the saved placement. The first activation
' fills the two text boxes. OK writes the text back to the project, the kernel and the page. Every
' way of closing, OK, Cancel or the window's own close box, passes through SaveWindowState, which
' is skipped while LoadWindowState is still running.
Imports LMWebCreatorKernelRes11
Imports LMHypPageWRP11
Imports LMHypAppWRP11
Imports LMHypKernelWrp11
Imports Microsoft.Win32


Public Class FormGoogleAnalytics

    ''' <summary>
    ''' Set after the first activation so that later re-activations do not overwrite what the user
    ''' has typed.
    ''' </summary>
    Private m_blnInitDone As Boolean = False
    ''' <summary>
    ''' True while LoadWindowState runs, so that a save triggered during restoring does not write
    ''' half-restored values.
    ''' </summary>
    Private m_loadingReg As Boolean = False
    Public lang As String
    Public slang As String
    Public m_project As CLMProject
    Public m_page As CLMPage = Nothing
    Public m_kernel As CLMKernel
    Public m_ResMan As New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)

    Public Sub New(ByVal proj As CLMProject, ByVal pag As CLMPage)
        m_page = pag
        m_project = proj
        ' The kernel is fetched before LoadWindowState, because both registry methods do nothing
        ' while m_kernel is Nothing.
        m_project.GetKernel(m_kernel)
        InitializeComponent()
        LoadWindowState()
    End Sub


    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        If Not m_blnInitDone Then
            TxtPrjGoogleAnalytics.Text = m_project.GoogleAnalytics
            TxtPageGoogleAnalytics.Text = m_page.GoogleAnalytics
            m_blnInitDone = True
        End If
    End Sub

    Private Sub FormGoogleAnalytiques_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close that OK did not start (the close box, Alt+F4) is treated as Cancel, so the
        ' window state is still saved.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            Call Me.ButCancel_Click(Nothing, Nothing)
        End If
    End Sub


    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        Call SaveWindowState()
        m_project.GoogleAnalytics = TxtPrjGoogleAnalytics.Text
        ' The project-level text goes to both the project and the kernel's global setting, while
        ' the page text goes only to the page.
        m_kernel.SetGlobalGoogleAnalytics(TxtPrjGoogleAnalytics.Text)
        m_page.GoogleAnalytics = TxtPageGoogleAnalytics.Text
        ' Setting OK before Close keeps the FormClosing handler from also running the Cancel path.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        Call SaveWindowState()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Function SaveWindowState()
        If Not (m_kernel Is Nothing) Then
            If Not (m_loadingReg) Then
                'Save all settings
                Dim strBaseKey As String
                Dim KeyName As String
                m_kernel.GetRegKeyBase(strBaseKey)
                ' Load and save must build the same key under HKEY_CURRENT_USER; changing either
                ' string orphans the stored settings.
                KeyName = strBaseKey & "Environnement\" & "FormGoogleAnalytique"
                Dim MyReg As RegistryKey
                MyReg = Registry.CurrentUser.OpenSubKey(KeyName, True)
                If MyReg Is Nothing Then
                    MyReg = Registry.CurrentUser.CreateSubKey(KeyName)
                    If MyReg Is Nothing Then
                        Exit Function
                    End If
                End If
                ' 0 is FormStartPosition.Manual, so the next load uses the stored X and Y instead
                ' of centring.
                MyReg.SetValue("StartPosition", 0)
                MyReg.SetValue("WindowState", CInt(Me.WindowState))
                ' Size and position are stored only in the Normal state, so the bounds of a
                ' maximized or minimized window never replace the normal ones.
                If (Me.WindowState = FormWindowState.Normal) Then
                    MyReg.SetValue("Width", Me.Width)
                    MyReg.SetValue("Height", Me.Height)
                    MyReg.SetValue("X", Me.Location.X)
                    MyReg.SetValue("Y", Me.Location.Y)
                End If
                MyReg.Close()
            End If
        End If
    End Function

    Function LoadWindowState()
        If Not (m_kernel Is Nothing) Then
            m_loadingReg = True
            Dim strBaseKey As String
            Dim KeyName As String
            'Load all settings
            m_kernel.GetRegKeyBase(strBaseKey)
            KeyName = strBaseKey & "Environnement\" & "FormGoogleAnalytique"
            Dim MyReg As RegistryKey
            MyReg = Registry.CurrentUser.OpenSubKey(KeyName, True)
            ' First run, no key yet: centre on the parent and create the key for later saves.
            If MyReg Is Nothing Then
                Me.StartPosition = FormStartPosition.CenterParent
                MyReg = Registry.CurrentUser.CreateSubKey(KeyName)
                If MyReg Is Nothing Then
                    ' The flag is cleared on this early exit too, otherwise every later
                    ' SaveWindowState would be skipped.
                    m_loadingReg = False
                    Exit Function
                End If
            End If
            ' Each read falls back to a default when the value is missing, for example the current
            ' location for X and Y.
            StartPosition = MyReg.GetValue("StartPosition", FormStartPosition.CenterParent)
            Me.Location = New Point(MyReg.GetValue("X", Me.Location.X), MyReg.GetValue("Y", Me.Location.Y))
            Me.WindowState = MyReg.GetValue("WindowState", FormWindowState.Normal)
            MyReg.Close()

            VBHelpers.ForceOnScreen(Me)
            m_loadingReg = False
        End If
    End Function

End Class
