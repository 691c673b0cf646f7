' Presents the application ribbon as one control that owns several tabs (accueilTab, pageTab,
' toolTab, projectTab, formatTab, helpTab) and forwards the main form's calls to them. Initialize
' fills the tabs and hooks the Browser1 and AutoSave commands. OnParentFormActivated then restores
' autosave and creates the page toolbar panel, and OnParentFormShown applies preferences.
' UpdateMenu enables controls from the selection count and project state, and the AutoSave
' checkbox persists its state and drives the form's autosave timer.
Imports LMWebCreatorCommon
Imports LMHypKernelWrp11

Partial Public Class RibFormApp


    Public Sub New()
        InitializeComponent()
        CurrentTabPage = Me.toolTab
    End Sub

    ''' <summary>
    ''' Stored on pageTab, so the panel that OnParentFormActivated creates is the one returned here.
    ''' </summary>
    Property m_FormBarPages() As QuaroTor.FormToolPages
        Set(ByVal value As QuaroTor.FormToolPages)
            Me.pageTab.m_FormBarPages = value
        End Set
        Get
            Return Me.pageTab.m_FormBarPages
        End Get
    End Property

    Public ReadOnly Property ResetToolbarsText As String
        Get
            Return Me.toolTab.ResetToolbarsText
        End Get
    End Property


    ''' <summary>
    ''' The AutoSave command is routed to the same handler as the checkbox change, so both persist
    ''' the setting and start or stop the timer.
    ''' </summary>
    Friend Sub Initialize(ByVal formApp As FormApp)
        accueilTab.InitTextObject()
        pageTab.Initialize(formApp)
        toolTab.Initialize(formApp)

        pageTab.FillRibElements()
        projectTab.FillRibPalette()

        AddHandler ApplicationCommands.Browser1.Executed, AddressOf Me.toolTab.ribBrowser_Click
        AddHandler ApplicationCommands.AutoSave.Executed, AddressOf Me.ribAutoSave_CheckedChanged

    End Sub


    ''' <summary>
    ''' The format tab is removed outright, not only hidden. The page toolbar is checked for Nothing
    ''' because it exists only after OnParentFormActivated.
    ''' </summary>
    Friend Sub ApplyMobile()
        accueilTab.ApplyMobile()
        helpTab.ApplyMobile()
        projectTab.ApplyMobile()
        toolTab.ApplyMobile()
        pageTab.ApplyMobile()
        formatTab.Visible = False
        TabPages.Remove(formatTab)
        Me.ApplicationButtonText = projectTab.Text
        If pageTab?.m_FormBarPages IsNot Nothing Then pageTab.m_FormBarPages.Visible = False
    End Sub


    Friend Sub OnParentFormActivated(ByVal formApp As FormApp)
        ' Reads the "True"/"False" text that ribAutoSave_CheckedChanged saves, defaulting to
        ' "False". If the text does not parse, TryParse yields False and the box ends unchecked.
        Dim aSetting As String = Context.AppCtx.Preference.GetSetting("AutoSave", "False")
        With ribAutoSave
            Boolean.TryParse(aSetting, .Checked)
        End With

        toolTab.OnParentFormActivated()

        ' Starts the timer directly, so autosave resumes even if setting Checked did not raise a
        ' change.
        If Me.ribAutoSave.Checked Then
            formApp.timerAutosave.Start()
        End If

        ' Each activation builds a new FormToolPages and adds a new content to the form's manager,
        ' sized 550 by 500 both docked and auto-hidden.
        pageTab.m_FormBarPages = New FormToolPages
        formApp.m_ctpages = formApp.m_manager.Contents.Add(pageTab.m_FormBarPages, Context.CoreCtx.ResManString.GetString("RES_BARPAGES"), formApp.ImageList1, 1)
        formApp.m_ctpages.DisplaySize = New System.Drawing.Size(550, 500)
        formApp.m_ctpages.AutoHideSize = New System.Drawing.Size(550, 500)
        ' After these assignments the panel has no caption bar and no close or hide button.
        formApp.m_ctpages.CaptionBar = False
        formApp.m_ctpages.CloseButton = True
        formApp.m_ctpages.Control.BackColor = System.Drawing.SystemColors.Control
        formApp.m_ctpages.Control.ForeColor = System.Drawing.SystemColors.ControlText
        formApp.m_ctpages.CloseButton = False
        formApp.m_ctpages.HideButton = False
    End Sub

    Friend Sub ResetToolbars()
        ' Reuses the click handler, passing Nothing for sender and arguments.
        toolTab.ribHomeResetToolbars_Click(Nothing, Nothing)
    End Sub

    Friend Sub OnParentFormShown()
        accueilTab.ApplyPreferences(Context.AppCtx.Preference)
        pageTab.ApplyPreferences(Context.AppCtx.Preference)
        FixCurrentTab()
    End Sub


    ''' <summary>
    ''' Ends with accueilTab current after passing once through pageTab.
    ''' </summary>
    Sub FixCurrentTab()
        'arranger les libellés de certains controles
        Me.CurrentTabPage = Me.accueilTab
        Me.CurrentTabPage = Me.pageTab
        Me.CurrentTabPage = Me.accueilTab
    End Sub


    ''' <summary>
    ''' The link command is enabled only for exactly one selected object whose name is non-empty and
    ''' that supports links. For example, nselect = 2 disables it, while nselect = 1 with an empty
    ''' first name leaves it unchanged.
    ''' </summary>
    Friend Sub UpdateMenu(ByVal nselect As Integer, ByVal ngroup As Integer, ByVal gotProject As Boolean, ByVal pageselected As Boolean)
        If nselect = 1 Then
            Dim names As String() = Context.AppCtx.KernCtx.GetListNameSelect
            If names(0) <> "" Then
                Dim object1 As CLMObject = Context.AppCtx.KernCtx.GetObjectFromName(names(0))
                If (object1 IsNot Nothing AndAlso object1.SupportLink) Then
                    Me.accueilTab.SetHomeLinkEnabled(True)
                Else
                    Me.accueilTab.SetHomeLinkEnabled(False)
                End If
            End If
        Else
            Me.accueilTab.SetHomeLinkEnabled(False)
        End If
        projectTab.UpdateEnabled(gotProject)
        toolTab.UpdateEnabled(gotProject)
        pageTab.UpdateEnabled(gotProject)

        Call accueilTab.UpdateEnabled(nselect, ngroup, gotProject, pageselected)
        Call formatTab.UpdateEnabled(nselect, ngroup, gotProject, pageselected)
        ' The backstage save button follows gotProject like the tabs above.
        Me.ribFileSave2.Enabled = gotProject

    End Sub

    Friend Sub CheckControlContext()
        ' Requires m_FormBarPages, which exists only after OnParentFormActivated has run.
        Me.pageTab.m_FormBarPages.CheckControlContext()
    End Sub

    ''' <summary>
    ''' Refreshes the project ribbon, then the page list, then the palette.
    ''' </summary>
    Friend Sub UpdateRibbon()
        projectTab.UpdateProjectRibbon()
        pageTab.UpdateRibPages()
        projectTab.UpdateRibPalette()
    End Sub

    Friend Sub UpdateRibPages()
        pageTab.UpdateRibPages()
    End Sub

    Public Sub ToggleGridVisible()
        Me.pageTab.ToggleGridVisible()
    End Sub
    Public Sub ToggleGridActive()
        Me.pageTab.ToggleGridActive()
    End Sub

    Friend Sub CustomPreviewKeyDown(ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        accueilTab.CustomPreviewKeyDown(e)
    End Sub

    Friend Sub UpdateRibPalette()
        projectTab.UpdateRibPalette()
    End Sub

    Friend Sub UpdateProjectRibbon()
        Me.projectTab.UpdateProjectRibbon()
    End Sub

    Private Sub ribSelectLink_Click(sender As Object, e As EventArgs) Handles accueilTab.HomeLinkClick
        ' Does nothing when no document form is set.
        If FormDocument IsNot Nothing Then
            FormDocument.MenuItemLink_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub ribAutoSave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribAutoSave.CheckedChanged
        ' Stored as text so OnParentFormActivated can parse it back on the next activation.
        Context.AppCtx.Preference.SaveSetting("AutoSave", ribAutoSave.Checked.ToString)

        If Me.ribAutoSave.Checked Then
            FormApp.timerAutosave.Start()
        Else
            FormApp.timerAutosave.Stop()
        End If


    End Sub

    Friend Sub RefreshPageMenuItem()
        pageTab.RefreshMenuItem()
    End Sub

    Friend Sub RefreshBrowserMenu()
        toolTab.RefreshBrowserMenu()
    End Sub

    Friend Function GetTextStripEncodingLabel() As String
        Return accueilTab.GetTextStripEncodingLabel
    End Function

    Friend Sub ClearGalleryPalette()
        Me.projectTab.ClearGalleryPalette
    End Sub

    Friend Sub FillRibPalette()
        Me.projectTab.FillRibPalette()
    End Sub

    ''' <summary>
    ''' Exposes the save button whose Enabled state UpdateMenu ties to gotProject.
    ''' </summary>
    Public ReadOnly Property SaveBackstageButton() As Elegant.Ui.BackstageViewButton
        Get
            Return Me.ribFileSave2
        End Get
    End Property

End Class
