' A dialog edits the project-wide meta tags and chooses whether the current page uses them or
' keeps its own. The constructor gets the kernel from the project, builds the controls and
' restores the window's placement from the registry. OnActivated fills the controls once, and
' later handlers wait for the flag it sets. OK checks both texts, records undo entries, then
' writes the project and page values. Window placement is stored under the kernel's registry base
' key by SaveWindowState and read back by LoadWindowState.
Imports LMHypAppWRP11
Imports LMHypPageWRP11
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11
Imports Microsoft.Win32
Public Class FormMetatags
    ''' <summary>
    ''' Set at the end of the first activation. Until then the checkbox handler ignores changes, so
    ''' setting Checked in OnActivated does not clear the page text, and the project generator
    ''' button does nothing.
    ''' </summary>
    Private m_blnInitDone As Boolean = False
    ''' <summary>
    ''' True while LoadWindowState applies stored values, so SaveWindowState cannot write during a
    ''' load.
    ''' </summary>
    Private m_loadingReg As Boolean = False
    Public lang As String
    Public slang As String
    Public m_project As CLMProject
    Public m_page As CLMPage = Nothing
    Public m_kernel As CLMKernel
    Public m_ResMan As Resources.ResourceManager = New Resources.ResourceManager("QuaroTor.strings", [GetType]().Assembly)


    Public Sub New(ByVal proj As CLMProject, ByVal pag As CLMPage)
        m_page = pag
        m_project = proj
        ' The kernel must be set before LoadWindowState runs, because that method returns at once
        ' when there is no kernel.
        m_project.GetKernel(m_kernel)

        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        LoadWindowState()
    End Sub


    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        ' Activation fires again, for example after a child generator dialog closes, so the flag
        ' keeps the user's unsaved edits from being reloaded.
        If m_blnInitDone = False Then

            'gestion des méta tag au niveau projet
            TxtPrjMetagtags.Text = m_project.MetaTags

            '------------------------------------------------------------------------------------
            'chkUseProjectMetatags
            'vrai si page utilise les méta tags du projet
            '-------------------------------------------------------------------------------------
            chkUseProjectMetatags.Checked = m_page.UseProjectMeta
            ButPageMetaGenerator.Enabled = Not (m_page.UseProjectMeta)
            Label2.Enabled = Not (m_page.UseProjectMeta)

            ' The page text is loaded only when the page keeps its own tags; otherwise the box
            ' stays empty and read-only.
            TxtPageMetagtags.ReadOnly = m_page.UseProjectMeta
            If TxtPageMetagtags.ReadOnly Then
                TxtPageMetagtags.BackColor = SystemColors.Control
            Else
                TxtPageMetagtags.BackColor = SystemColors.Window
                TxtPageMetagtags.Text = m_page.Metatags
            End If


            m_blnInitDone = True
        End If
    End Sub

    ''' <summary>
    ''' The text is passed ByRef. A TextBox.Text argument is copied back by VB, so the rewritten
    ''' tags appear in the box and are what OK saves.
    ''' </summary>
    Private Function ValidateMetatags(ByRef txtMetaTags As String) As Boolean

        ' Contains is case-sensitive, so the rewrite runs only when the upper-case form is
        ' present, while Replace with CompareMethod.Text then matches any case. For example, <META
        ' KEYWORDS="a"> becomes <meta name="keywords" content="a">.
        If txtMetaTags.Contains("META KEYWORDS") Then
            txtMetaTags = Replace(txtMetaTags, "<META KEYWORDS=", "<meta name=""keywords"" content=", , , CompareMethod.Text)
        End If

        If txtMetaTags.Contains("META DESCRIPTION") Then
            txtMetaTags = Replace(txtMetaTags, "<META DESCRIPTION=", "<META NAME=""DESCRIPTION"" CONTENT=", , , CompareMethod.Text)
        End If

        ' A charset in any case rejects the text, with any rewrites above already applied.
        If txtMetaTags.ToUpper.Contains("CHARSET") Then
            MsgBox(m_ResMan.GetString("RES_META_CHARSET"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            Return False
        End If

        Return True

    End Function

    'appel si on ferme sans appuyer sur OK
    Private Sub FormMetatags_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Every close goes through here; OK saves the window state itself, so the state is saved on each close.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            ButCancel_Click(Nothing, Nothing)
        End If
    End Sub


    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        ' Project text is checked first. On failure the whole box is selected and focused, and the
        ' dialog stays open.
        If ValidateMetatags(TxtPrjMetagtags.Text) = False Then
            TxtPrjMetagtags.SelectionStart = 0
            TxtPrjMetagtags.SelectionLength = TxtPrjMetagtags.Text.Length
            TxtPrjMetagtags.Focus()
            Exit Sub
        End If

        ' Page text is checked only when the page keeps its own tags, since otherwise it is
        ' discarded.
        If chkUseProjectMetatags.Checked = False Then
            If ValidateMetatags(TxtPageMetagtags.Text) = False Then
                TxtPageMetagtags.SelectionStart = 0
                TxtPageMetagtags.SelectionLength = TxtPageMetagtags.Text.Length
                TxtPageMetagtags.Focus()
                Exit Sub
            End If
        End If

        ' The undo calls come before any project or page property is assigned, between a begin and
        ' an end mark.
        m_kernel.UndoPropertyMarkBegin(False)
        m_project.PushUndo()
        m_kernel.PushUndoModifyObject(m_page, False)
        m_kernel.UndoPropertyMarkEnd(False)


        'gestion des méta tag au niveau projet
        m_project.MetaTags = TxtPrjMetagtags.Text
        ' The same text is stored on the project and handed to the kernel.
        m_kernel.SetGlobalMetaTags(TxtPrjMetagtags.Text)


        m_page.UseProjectMeta = chkUseProjectMetatags.Checked
        If chkUseProjectMetatags.Checked Then
            ' A page that uses the project tags keeps an empty page value.
            m_page.Metatags = ""
        Else
            m_page.Metatags = TxtPageMetagtags.Text
        End If


        SaveWindowState()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        SaveWindowState()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButPrjMetaGenerator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPrjMetaGenerator.Click


        Dim strMetagen As FormMetaGenerator
        ' Clicks are ignored until the first activation has finished.
        If m_blnInitDone = True Then

            strMetagen = New FormMetaGenerator(m_kernel)
            strMetagen.ShowDialog(Me)
            If (strMetagen.blnOkPressed) Then
                TxtPrjMetagtags.Text = strMetagen.generatedtexte
            End If
            strMetagen.Dispose()
        End If

    End Sub

    Private Sub chkUseProjectMetatags_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseProjectMetatags.CheckedChanged
        If (m_blnInitDone = True) Then


            ' Checking clears the page box. Unchecking seeds it with the current project text as a
            ' starting point.
            If chkUseProjectMetatags.Checked Then
                TxtPageMetagtags.Text = ""
            Else
                TxtPageMetagtags.Text = TxtPrjMetagtags.Text
            End If


            ButPageMetaGenerator.Enabled = Not (chkUseProjectMetatags.Checked)
            Label2.Enabled = Not (chkUseProjectMetatags.Checked)

            TxtPageMetagtags.ReadOnly = chkUseProjectMetatags.Checked

            If TxtPageMetagtags.ReadOnly Then
                TxtPageMetagtags.BackColor = SystemColors.Control
            Else
                TxtPageMetagtags.BackColor = SystemColors.Window
            End If
        End If

    End Sub


    ''' <summary>
    ''' There is no init guard here, but the button is disabled whenever the page uses the project
    ''' tags.
    ''' </summary>
    Private Sub ButPageMetaGenerator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPageMetaGenerator.Click
        Dim strMetagen As FormMetaGenerator
        strMetagen = New FormMetaGenerator(m_kernel)
        strMetagen.ShowDialog(Me)
        If (strMetagen.blnOkPressed) Then
            TxtPageMetagtags.Text = strMetagen.generatedtexte
        End If
        strMetagen.Dispose()
    End Sub

    ''' <summary>
    ''' Settings are written under HKCU at the base key plus Environnement\FormMetatag, and the key
    ''' is created if it is missing.
    ''' </summary>
    Function SaveWindowState()
        If m_kernel Is Nothing Then Exit Function
        If m_loadingReg Then Exit Function

        Dim strRegKey As String
        Dim registrykey As RegistryKey


        m_kernel.GetRegKeyBase(strRegKey)
        strRegKey = strRegKey & "Environnement\FormMetatag"
        registrykey = Registry.CurrentUser.OpenSubKey(strRegKey, True)

        If (registrykey Is Nothing) Then
            registrykey = Registry.CurrentUser.CreateSubKey(strRegKey)
            If (registrykey Is Nothing) Then
                Exit Function
            End If
        End If

        ' Manual is stored so that the next load places the form at the saved X and Y.
        registrykey.SetValue("StartPosition", CInt(Windows.Forms.FormStartPosition.Manual))
        registrykey.SetValue("WindowState", CInt(WindowState))

        ' Geometry is written only in the Normal state, so closing maximized stores WindowState 2
        ' and keeps the earlier size and position.
        If WindowState = FormWindowState.Normal Then
            registrykey.SetValue("Width", Me.Width)
            registrykey.SetValue("Height", Me.Height)
            registrykey.SetValue("X", Me.Location.X)
            registrykey.SetValue("Y", Me.Location.Y)
        End If
        registrykey.Close()

        Exit Function
    End Function


    Function LoadWindowState()
        If m_kernel Is Nothing Then Exit Function

        m_loadingReg = True

        Dim strRegKey As String
        Dim registrykey As RegistryKey

        m_kernel.GetRegKeyBase(strRegKey)

        strRegKey = strRegKey & "Environnement\FormMetatag"
        registrykey = Registry.CurrentUser.OpenSubKey(strRegKey, True)

        ' With no stored key the form centres on its parent. A newly created empty key then
        ' returns only defaults below, so the placement is unchanged.
        If (registrykey Is Nothing) Then
            Me.StartPosition = FormStartPosition.CenterParent
            registrykey = Registry.CurrentUser.CreateSubKey(strRegKey)
            If (registrykey Is Nothing) Then
                ' The flag is cleared on both exit paths so later saves are not blocked.
                m_loadingReg = False
                Exit Function
            End If
        End If

        Me.StartPosition = registrykey.GetValue("StartPosition", FormStartPosition.CenterParent)
        Me.Location = New Drawing.Point(registrykey.GetValue("X", Me.Location.X), registrykey.GetValue("Y", Me.Location.Y))
        Me.WindowState = registrykey.GetValue("WindowState", FormWindowState.Normal)
        registrykey.Close()
        ForceOnScreen(Me)

        m_loadingReg = False
        Exit Function
    End Function


End Class
