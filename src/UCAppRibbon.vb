' Wraps one ribbon control, ribFormApp, inside a user control so the application form can host it
' and drive it through a single surface. Nearly every property, method and event forwards straight
' to that inner ribbon, so the state lives in the ribbon and not here. The constructor docks the
' ribbon to the top, and from then on this control's height follows the ribbon's, both at creation
' and on every ribbon resize. The only logic of its own is the height sync, a cursor setter that
' updates both controls, and ApplyStyle, which picks the ribbon and backstage styles from the
' mobile flag.
Partial Public Class UCAppRibbon
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ribFormApp.Dock = DockStyle.Top
        ' Sync once now so the control starts at the ribbon's height even if the ribbon never
        ' raises SizeChanged afterwards.
        UpdateHeightFromRibbon()
    End Sub

    Private Sub ribFormApp_SizeChanged(sender As Object, e As EventArgs) Handles ribFormApp.SizeChanged
        ' Every ribbon resize is pushed up to this control, so a ribbon that grows from 120 to 140
        ' pixels makes this control 140 pixels tall.
        UpdateHeightFromRibbon()
    End Sub

    ''' <summary>
    ''' The sync runs one way only: this control copies the ribbon's height, and resizing this
    ''' control never changes the ribbon.
    ''' </summary>
    Private Sub UpdateHeightFromRibbon()
        ' The guard makes the call do nothing while the ribbon field is still unassigned.
        If ribFormApp IsNot Nothing Then
            ' Writing only on a real difference avoids a needless resize and layout pass of this
            ' control.
            If Me.Height <> ribFormApp.Height Then
                Me.Height = ribFormApp.Height
            End If
        End If
    End Sub

    Public Property AllowRibbonContextMenu As Boolean
        Get
            Return ribFormApp.AllowRibbonContextMenu
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.AllowRibbonContextMenu = value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return ribFormApp.Id
        End Get
        Set(ByVal value As String)
            ribFormApp.Id = value
        End Set
    End Property

    Public Property ApplicationButtonText As String
        Get
            Return ribFormApp.ApplicationButtonText
        End Get
        Set(ByVal value As String)
            ribFormApp.ApplicationButtonText = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the UserControl's own TabIndexChanged, so handlers attached through this type listen
    ''' to the inner ribbon instead and receive the ribbon as sender. The empty RaiseEvent means
    ''' raising it from here does nothing.
    ''' </summary>
    Public Shadows Custom Event TabIndexChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            AddHandler ribFormApp.TabIndexChanged, value
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler ribFormApp.TabIndexChanged, value
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Subscriptions go straight to the ribbon, as with TabIndexChanged, so handlers see the ribbon
    ''' as sender and nothing is raised from this class.
    ''' </summary>
    Public Custom Event MinimizedChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            AddHandler ribFormApp.MinimizedChanged, value
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler ribFormApp.MinimizedChanged, value
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Forwarded the same way, so a click on the ribbon's application button reaches handlers with
    ''' the ribbon as sender.
    ''' </summary>
    Public Custom Event ApplicationButtonClick As EventHandler
        AddHandler(ByVal value As EventHandler)
            AddHandler ribFormApp.ApplicationButtonClick, value
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler ribFormApp.ApplicationButtonClick, value
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
        End RaiseEvent
    End Event

    Public Property m_FormBarPages As FormToolPages
        Get
            Return ribFormApp.m_FormBarPages
        End Get
        Set(ByVal value As FormToolPages)
            ribFormApp.m_FormBarPages = value
        End Set
    End Property
    <System.Obsolete("Move BackstageView1")>
    Public Property BackstageView As Elegant.Ui.BackstageView
        Get
            Return ribFormApp.BackstageView
        End Get
        Set(ByVal value As Elegant.Ui.BackstageView)
            ribFormApp.BackstageView = value
        End Set
    End Property
    <System.Obsolete("Move ribFileOpen")>
    Public Sub SetBackstageViewPage(ByRef backstageViewPage As Elegant.Ui.BackstageViewPage)
        ribFormApp.BackstageView.CurrentPage = backstageViewPage
    End Sub

    Public Property BackstageViewVisible As Boolean
        Get
            Return ribFormApp.BackstageViewVisible
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.BackstageViewVisible = value
        End Set
    End Property
    <System.Obsolete("Move Logic")>
    Public Property CurrentTabPage As Elegant.Ui.RibbonTabPage
        Get
            Return ribFormApp.CurrentTabPage
        End Get
        Set(ByVal value As Elegant.Ui.RibbonTabPage)
            ribFormApp.CurrentTabPage = value
        End Set
    End Property
    <System.Obsolete("Move Logic")>
    Public ReadOnly Property TabPages As Elegant.Ui.RibbonTabPageCollection
        Get
            Return ribFormApp.TabPages
        End Get
    End Property

    Public Property Minimized As Boolean
        Get
            Return ribFormApp.Minimized
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.Minimized = value
        End Set
    End Property

    ''' <summary>
    ''' Overloads hides the base Cursor. The getter reports only the ribbon's cursor, while the
    ''' setter writes both.
    ''' </summary>
    Public Overloads Property Cursor() As Cursor
        Get
            Return ribFormApp.Cursor
        End Get
        Set(ByVal value As Cursor)
            ' Setting the base cursor as well keeps the pointer the same over any part of this
            ' control the ribbon does not cover.
            MyBase.Cursor = value
            ribFormApp.Cursor = value
        End Set
    End Property

    Public ReadOnly Property ResetToolbarsText As String
        Get
            Return ribFormApp.ResetToolbarsText
        End Get
    End Property

    Public ReadOnly Property SaveBackstageButton As Elegant.Ui.BackstageViewButton
        Get
            Return ribFormApp.SaveBackstageButton
        End Get
    End Property
    Public Property QuickAccessToolbarCustomizationDialogEnabled As Boolean
        Get
            Return ribFormApp.QuickAccessToolbarCustomizationDialogEnabled
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.QuickAccessToolbarCustomizationDialogEnabled = value
        End Set
    End Property
    Public Property QuickAccessToolbarCustomizationEnabled As Boolean
        Get
            Return ribFormApp.QuickAccessToolbarCustomizationEnabled
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.QuickAccessToolbarCustomizationEnabled = value
        End Set
    End Property
    Public Property QuickAccessToolbarDropDownVisible As Boolean
        Get
            Return ribFormApp.QuickAccessToolbarDropDownVisible
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.QuickAccessToolbarDropDownVisible = value
        End Set
    End Property

    Public Property UseVisualThemeForBackground() As Boolean
        Get
            Return ribFormApp.UseVisualThemeForBackground
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.UseVisualThemeForBackground = value
        End Set
    End Property
    Public Property UseVisualThemeForForeground() As Boolean
        Get
            Return ribFormApp.UseVisualThemeForForeground
        End Get
        Set(ByVal value As Boolean)
            ribFormApp.UseVisualThemeForForeground = value
        End Set
    End Property
    ''' <summary>
    ''' These Friend forwarders expose ribbon operations only inside the assembly, and each passes
    ''' its arguments on unchanged.
    ''' </summary>
    Friend Sub Initialize(formApp As FormApp)
        ribFormApp.Initialize(formApp)
    End Sub
    Friend Sub ApplyMobile()
        ribFormApp.ApplyMobile()
    End Sub
    Friend Sub OnParentFormActivated(formApp As FormApp)
        ribFormApp.OnParentFormActivated(formApp)
    End Sub
    Friend Sub OnParentFormShown()
        ribFormApp.OnParentFormShown()
    End Sub

    Public Sub FixCurrentTab()
        ribFormApp.FixCurrentTab()
    End Sub

    ''' <summary>
    ''' The four arguments go to the ribbon in the same order, so callers must keep the selection
    ''' count before the group count.
    ''' </summary>
    Friend Sub UpdateMenu(nselect As Integer, ngroup As Integer, gotProject As Boolean, pageselected As Boolean)
        ribFormApp.UpdateMenu(nselect, ngroup, gotProject, pageselected)
    End Sub

    Friend Sub CheckControlContext()
        ribFormApp.CheckControlContext()
    End Sub
    Friend Sub UpdateRibbon()
        ribFormApp.UpdateRibbon()
    End Sub
    Friend Sub UpdateRibPages()
        ribFormApp.UpdateRibPages()
    End Sub

    Public Sub ToggleGridVisible()
        ribFormApp.ToggleGridVisible()
    End Sub
    Public Sub ToggleGridActive()
        ribFormApp.ToggleGridActive()
    End Sub
    Friend Sub CustomPreviewKeyDown(e As System.Windows.Forms.PreviewKeyDownEventArgs)
        ribFormApp.CustomPreviewKeyDown(e)
    End Sub

    Friend Sub UpdateRibPalette()
        ribFormApp.UpdateRibPalette()
    End Sub
    Friend Sub UpdateProjectRibbon()
        ribFormApp.UpdateProjectRibbon()
    End Sub
    Friend Sub ResetToolbars()
        ribFormApp.ResetToolbars()
    End Sub
    Friend Sub RefreshPageMenuItem()
        ribFormApp.RefreshPageMenuItem()
    End Sub
    Friend Sub RefreshBrowserMenu()
        ribFormApp.RefreshBrowserMenu()
    End Sub
    Friend Function GetTextStripEncodingLabel() As String
        Return ribFormApp.GetTextStripEncodingLabel()
    End Function

    Friend Sub ClearGalleryPalette()
        ribFormApp.ClearGalleryPalette()
    End Sub
    Friend Sub FillRibPalette()
        ribFormApp.FillRibPalette()
    End Sub

    Friend Sub ApplyStyle(formApp As FormApp)
        ' Both branches set a matching pair, so the ribbon's application button and the form's
        ' MenuFilePages always share one style family. formApp and its MenuFilePages must already
        ' exist when this runs.
        If LMWebCreatorCommon.Context.CoreCtx.IsMobile Then
            ribFormApp.ApplicationButtonStyle = Elegant.Ui.RibbonApplicationButtonStyle.ListTabsGreen
            formApp.MenuFilePages.Style = Elegant.Ui.BackstageViewStyle.ListTabsGreen
        Else
            ribFormApp.ApplicationButtonStyle = Elegant.Ui.RibbonApplicationButtonStyle.ExcelNew
            formApp.MenuFilePages.Style = Elegant.Ui.BackstageViewStyle.ExcelNew
        End If
    End Sub
End Class
