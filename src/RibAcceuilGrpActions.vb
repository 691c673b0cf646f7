' Ribbon group for the home tab's edit actions (cut, copy, paste, delete, select all, undo),
' driven by button clicks and by Ctrl shortcuts forwarded from the main window. UpdateEnabled sets
' which buttons are enabled from the current selection and project state. CustomPreviewKeyDown
' checks those same Enabled flags, so a disabled button also blocks its shortcut. Paste, select
' all and delete reach the current FormDocument through DoDoc. Cut, copy and undo shortcuts go
' through StartUpContext.FormApp.
Imports Elegant.Ui
Imports LMWebCreatorCommon.Context

Partial Public Class RibAcceuilGrpActions
    Inherits Elegant.Ui.RibbonGroup

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' UpdateEnabled never changes this button, so other code uses this property to set its enabled
    ''' state, which in turn gates Ctrl+Z.
    ''' </summary>
    Public ReadOnly Property ButtonUndo() As Elegant.Ui.Button
        Get
            Return ribHomeUndo
        End Get
    End Property


    ''' <summary>
    ''' Only Control-modified keys are handled, and other keys pass through untouched. Ctrl+X, C and
    ''' Z call the FormApp click handlers. Ctrl+V and Ctrl+A use the same local helpers as the
    ''' ribbon buttons.
    ''' </summary>
    Public Sub CustomPreviewKeyDown(e As PreviewKeyDownEventArgs)
        If e.Control Then
            Select Case (e.KeyCode)
                Case Keys.X
                    If ribHomeCut.Enabled Then
                        ' Cut selected object
                        StartUpContext.FormApp.ribHomeCut_Click(Nothing, Nothing)
                    End If
                Case Keys.C
                    If ribHomeCopy.Enabled Then
                        ' Copy selected object
                        StartUpContext.FormApp.ribHomeCopy_Click(Nothing, Nothing)
                    End If
                Case Keys.V
                    If ribHomePaste.Enabled Then
                        ' Paste
                        HandlePaste()
                    End If
                Case Keys.A
                    If ribHomeSelectAll.Enabled Then
                        ' Select all 
                        HandleSelectAll()
                    End If
                Case Keys.Z
                    If ribHomeUndo.Enabled Then
                        ' Undo
                        StartUpContext.FormApp.ribHomeUndo_Click(Nothing, Nothing)
                    End If

            End Select
        End If
    End Sub
    ''' <summary>
    ''' The cut and copy flags are assigned inside the callback given to AppCtx.Call. For example,
    ''' nselect=3 and ngroup=0 enables both, while ngroup=1 disables them whatever the selection.
    ''' </summary>
    Public Sub UpdateEnabled(ByVal nselect As Integer, ByVal ngroup As Integer, ByVal gotProject As Boolean, ByVal pageselected As Boolean)
        LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(ByVal di As DocumentContext)
                ribHomeCut.Enabled = (nselect > 0) And (ngroup = 0)
                ribHomeCopy.Enabled = (nselect > 0) And (ngroup = 0)
            End Sub)
        ' Paste needs both an open project and clipboard content that GetPasteInfo reports as
        ' pasteable.
        Dim canPaste As Boolean = LMWebCreatorCommon.Clipboard.GetPasteInfo()
        ribHomePaste.Enabled = gotProject And canPaste

        ' Delete is disabled when the only selected item is the page. With pageselected and
        ' nselect=2 it stays enabled, and with nselect=0 it is always off.
        ribHomeDelete.Enabled = (nselect > 0) And Not (pageselected And (nselect = 1))
        ribHomeSelectAll.Enabled = gotProject

    End Sub

    Private Sub ribHomeCut_Click(sender As Object, e As EventArgs) Handles ribHomeCut.Click
        DoDoc(
            Sub(fdoc As FormDocument)
                ' Cut selected object
                fdoc.MenuItemCut_Click(Nothing, Nothing)

            End Sub)

    End Sub

    Private Sub ribHomeCopy_Click(sender As Object, e As EventArgs) Handles ribHomeCopy.Click

        DoDoc(
            Sub(fdoc As FormDocument)
                ' Copy selected object
                fdoc.MenuItemCopy_Click(Nothing, Nothing)

            End Sub)

    End Sub

    Private Sub ribHomePaste_Click(sender As Object, e As EventArgs) Handles ribHomePaste.Click
        HandlePaste()
    End Sub

    Private Sub ribHomeDelete_Click(sender As Object, e As EventArgs) Handles ribHomeDelete.Click

        DoDoc(
            Sub(fdoc As FormDocument)
                ' If focus is not on the MainForm object tree (otherwise object will be erased twice)
                ' and if focus is not on FormPageRender ( otherwise objects has already been erased in FormPageRender method clicked )
                If fdoc.ContainsFocus Or StartUpContext.FormApp.m_FormBarListElements.UcObjectTree1.ContainsFocus Then
                    fdoc.MenuItemDelete_Click(Nothing, Nothing)
                End If
            End Sub)

    End Sub

    Private Sub ribHomeSelectAll_Click(sender As Object, e As EventArgs) Handles ribHomeSelectAll.Click
        HandleSelectAll()
    End Sub


    Private Sub HandlePaste()

        DoDoc(
            Sub(fdoc As FormDocument)
                ' Paste
                fdoc.MenuItemPaste_Click(Nothing, Nothing)

            End Sub)
    End Sub
    Private Sub HandleSelectAll()

        DoDoc(
            Sub(fdoc As FormDocument)
                ' Select all
                fdoc.MenuItemSelectAll_Click(Nothing, Nothing)

            End Sub)
    End Sub


    ''' <summary>
    ''' The action runs only when FormApp has a current FormDocument. Otherwise every button and
    ''' shortcut routed here does nothing.
    ''' </summary>
    Private Sub DoDoc(action As Action(Of FormDocument))

        If StartUpContext.FormApp.FormDocument IsNot Nothing Then
            action.Invoke(StartUpContext.FormApp.FormDocument)
        End If

    End Sub


End Class
