' Backs the backstage File menu pages: the designer's controls are exposed through read-only
' properties, and nearly every user event is forwarded to a FormApp handler. Initialize must run
' before any event fires, because the forwarding handlers use m_formapp without a null check. The
' open page holds two lists, recent items and a browse view. Both lists feed
' UpdateOpenProjectButtonState, which enables the open button from the list of the selected tab.
' Double-clicking either list takes the same path as the OK button.
Namespace Controls.Ribbon
Partial Public Class MenuFilePages

#Region "Members"
    ''' <summary>
    ''' Set only by Initialize and Nothing until then, so a forwarded event raised before that call
    ''' throws NullReferenceException.
    ''' </summary>
    Dim m_formapp As FormApp
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Hides only the separator, and nothing in this class shows it again.
    ''' </summary>
    Friend Sub ApplyMobile()
        BackstageViewSeparator1.Visible = False
    End Sub

    ''' <summary>
    ''' Makes the open page the current backstage page, so callers can jump straight to it.
    ''' </summary>
    Friend Sub ShowOpenFile()
        CurrentPage = ribFileOpen
    End Sub

    ''' <summary>
    ''' Entering the browse tab page, by mouse or keyboard, is handed to FormApp's click handler for
    ''' that page.
    ''' </summary>
    Private Sub ribTabPageBrowse_Enter(sender As Object, e As EventArgs) Handles ribTabPageBrowse.Enter
        m_formapp.ribTabPageBrowse_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Sender is passed as Nothing, so the FormApp open handler gets no reference to this list and
    ''' must find the selection through other means.
    ''' </summary>
    Private Sub ListViewRecent_DoubleClick(sender As Object, e As EventArgs) Handles ListViewRecent.DoubleClick
        ribButOpenOK_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub ListViewRecent_MouseMove(sender As Object, e As MouseEventArgs) Handles ListViewRecent.MouseMove
        m_formapp.ListViewRecent_MouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Same open path as the recent list, also with a Nothing sender.
    ''' </summary>
    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        ribButOpenOK_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub ListView1_MouseMove(sender As Object, e As MouseEventArgs) Handles ListView1.MouseMove
        m_formapp.ListView1_MouseMove(sender, e)
    End Sub

    Private Sub ribButOpenOK_Click(sender As Object, e As EventArgs) Handles ribButOpenOK.Click
        m_formapp.ribButOpenOK_Click(sender, e)
    End Sub

    ''' <summary>
    ''' These backstage buttons reuse FormApp's main File-command handlers, so both entry points
    ''' behave alike.
    ''' </summary>
    Private Sub ribFileNewProject2_Click(sender As Object, e As EventArgs) Handles ribFileNewProject2.Click
        m_formapp.ribFileNewProject_Click(sender, e)
    End Sub

    Private Sub ribFileNewPage2_Click(sender As Object, e As EventArgs) Handles ribFileNewPage2.Click
        m_formapp.ribFileNewPage_Click(sender, e)
    End Sub

    Private Sub ribFileClose2_Click(sender As Object, e As EventArgs) Handles ribFileClose2.Click
        m_formapp.ribFileClose_Click(sender, e)
    End Sub

    Private Sub ribFileSaveAs2_Click(sender As Object, e As EventArgs) Handles ribFileSaveAs2.Click
        m_formapp.ribFileSaveAs_Click(sender, e)
    End Sub

    Private Sub ribFilePrint2_Click(sender As Object, e As EventArgs) Handles ribFilePrint2.Click
        m_formapp.ribFilePrint_Click(sender, e)
    End Sub

    Private Sub ribFileExit2_Click(sender As Object, e As EventArgs) Handles ribFileExit2.Click
        m_formapp.ribFileExit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A selection change in either list can change whether anything is selected to open.
    ''' </summary>
    Private Sub ListViewRecent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewRecent.SelectedIndexChanged
        UpdateOpenProjectButtonState()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        UpdateOpenProjectButtonState()
    End Sub

    ''' <summary>
    ''' Switching tabs changes which list controls the open button, so the state is recomputed.
    ''' </summary>
    Private Sub ribTabControlOpen_SelectedTabPageChanged(sender As Object, e As Elegant.Ui.TabPageChangedEventArgs) Handles ribTabControlOpen.SelectedTabPageChanged
        UpdateOpenProjectButtonState()
    End Sub

    Private Sub ribButRefresh_Click(sender As Object, e As EventArgs) Handles ribButRefresh.Click
        m_formapp.UcExplorerBrowser1.RefreshCurrentNode()
    End Sub

    ''' <summary>
    ''' Fires on both show and hide, and each time reruns FormApp's MDI-child-activate handler with
    ''' this control as sender.
    ''' </summary>
    Private Sub MenuFilePages_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        m_formapp.FormApp_MdiChildActivate(sender, e)
    End Sub

#End Region

#Region "Constructor"
    Public Sub New()
        ' Cet appel est requis par le concepteur 
        ' Windows Forms.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must be called once after construction to attach the owning form.
    ''' </summary>
    Friend Sub Initialize(formApp As FormApp)
        m_formapp = formApp
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' These properties give FormApp access to the generated controls without using their designer
    ''' field names.
    ''' </summary>
    Public ReadOnly Property FileOpenPage() As Elegant.Ui.BackstageViewPage
        Get
            Return ribFileOpen
        End Get
    End Property

    Public ReadOnly Property NewProjectButton() As Elegant.Ui.BackstageViewButton
        Get
            Return ribFileNewProject2
        End Get
    End Property

    Public ReadOnly Property CloseButton() As Elegant.Ui.BackstageViewButton
        Get
            Return ribFileClose2
        End Get
    End Property


    Public ReadOnly Property NewPageButton() As Elegant.Ui.BackstageViewButton
        Get
            Return ribFileNewPage2
        End Get
    End Property

    Public ReadOnly Property SaveAsButton() As Elegant.Ui.BackstageViewButton
        Get
            Return ribFileSaveAs2
        End Get
    End Property

    Public ReadOnly Property PrintButton() As Elegant.Ui.BackstageViewButton
        Get
            Return ribFilePrint2
        End Get
    End Property

    Public ReadOnly Property ExitButton() As Elegant.Ui.BackstageViewButton
        Get
            Return ribFileExit2
        End Get
    End Property

    Public ReadOnly Property RecentListView() As System.Windows.Forms.ListView
        Get
            Return ListViewRecent
        End Get
    End Property

    Public ReadOnly Property BrowseListView() As System.Windows.Forms.ListView
        Get
            Return ListView1
        End Get
    End Property

    Public ReadOnly Property OpenOKButton() As Elegant.Ui.Button
        Get
            Return ribButOpenOK
        End Get
    End Property

    Public ReadOnly Property RefreshButton() As Elegant.Ui.Button
        Get
            Return ribButRefresh
        End Get
    End Property

    Public ReadOnly Property BrowseSplitContainer() As System.Windows.Forms.SplitContainer
        Get
            Return SplitContainer1
        End Get
    End Property

    Public ReadOnly Property TabControlOpen() As Elegant.Ui.TabControl
        Get
            Return ribTabControlOpen
        End Get
    End Property

    Public ReadOnly Property RecentImageList() As System.Windows.Forms.ImageList
        Get
            Return ImageListRecent
        End Get
    End Property

    Public ReadOnly Property BrowseImageList() As System.Windows.Forms.ImageList
        Get
            Return ImageListBrowse
        End Get
    End Property
#End Region

#Region "Subs"
    ''' <summary>
    ''' Tab index 1 is treated as the browse tab. The Count check keeps Item(1) from going out of
    ''' range when there is only one page. For example, with two pages, the second selected and
    ''' three browse items selected, the button is enabled and Refresh is shown. In every other case
    ''' the recent list decides and Refresh is hidden.
    ''' </summary>
    Friend Sub UpdateOpenProjectButtonState()
        If TabControlOpen.TabPages.Count > 1 AndAlso TabControlOpen.SelectedTabPage Is TabControlOpen.TabPages.Item(1) Then
            OpenOKButton.Enabled = (BrowseListView.SelectedItems.Count > 0)
            RefreshButton.Visible = True
        Else
            OpenOKButton.Enabled = (RecentListView.SelectedItems.Count > 0)
            RefreshButton.Visible = False
        End If
    End Sub
#End Region

End Class
End Namespace
