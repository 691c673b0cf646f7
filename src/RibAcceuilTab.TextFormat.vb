' Connects the home ribbon tab's text-formatting controls to the active document. When a document
' context is attached, the tab subscribes to its toolbar-refresh and selection-change events,
' which re-read the toolbar state from the document. When the user changes the font, bold, italic
' or underline, the handler reads the selected object's current state and sends it the new value
' inside a text-toolbar event scope. Alignment and list buttons pass straight to the context's
' text helper. The font and style handlers return early while StartUpContext.UpdateToolbar is
' processing, so filling the controls from code is not sent back as an edit.
Imports System.Runtime.CompilerServices
Imports LMWebCreatorCommon.Context
Imports LMHypKernelWrp11
Imports LMWebCreatorCommon.EnumValue

Partial Public Class RibAcceuilTab
    Inherits Elegant.Ui.RibbonTabPage

#Region "Champs"

#Region "Text Formatting"

    ''' <summary>
    ''' Designer-created ribbon controls. WithEvents lets the Handles clauses in this class bind to
    ''' them, for example ribHomeLink.Click.
    ''' </summary>
    Private WithEvents Label5 As Elegant.Ui.Label
    Private WithEvents Label4 As Elegant.Ui.Label
    Private WithEvents Label3 As Elegant.Ui.Label
    Private WithEvents ribMarginLeft As Elegant.Ui.NumericUpDown
    Private WithEvents ribMarginRight As Elegant.Ui.NumericUpDown
    Private WithEvents ribMarginBottom As Elegant.Ui.NumericUpDown
    Private WithEvents ribMarginTop As Elegant.Ui.NumericUpDown
    Private WithEvents RibbonGroupPadding As Elegant.Ui.RibbonGroup
    Private WithEvents Panel5 As Elegant.Ui.Panel
    Private WithEvents Label8 As Elegant.Ui.Label
    Private WithEvents Label9 As Elegant.Ui.Label
    Private WithEvents Label10 As Elegant.Ui.Label
    Private WithEvents Label11 As Elegant.Ui.Label
    Private WithEvents ribPaddingLeft As Elegant.Ui.NumericUpDown
    Private WithEvents ribPaddingRight As Elegant.Ui.NumericUpDown
    Private WithEvents ribPaddingBottom As Elegant.Ui.NumericUpDown
    Private WithEvents ribPaddingTop As Elegant.Ui.NumericUpDown
    Private WithEvents RibbonGroup32 As Elegant.Ui.RibbonGroup
    Private WithEvents ribHomeLink As Elegant.Ui.Button
    Private WithEvents ribTextNextLink As Elegant.Ui.Button
    Private WithEvents Separator5 As Elegant.Ui.Separator
    Private WithEvents ribTextStripEncoding As Elegant.Ui.Button
    Private WithEvents PictureBox1 As PictureBox
    Private WithEvents RibbonGroup8 As Elegant.Ui.RibbonGroup
    Private WithEvents Panel6 As Elegant.Ui.Panel
    Private WithEvents Label7 As Elegant.Ui.Label
    Private WithEvents RibGroupes As Elegant.Ui.RibbonGroup
    Private WithEvents ribSelectBringToFront As Elegant.Ui.Button
    Private WithEvents ribSelectSendToBack As Elegant.Ui.Button
    Private WithEvents ribSelectAddToGroup As Elegant.Ui.SplitButton
    Private WithEvents PopupMenu1 As Elegant.Ui.PopupMenu
    Private WithEvents ribSelectAddToNewGroup As Elegant.Ui.Button
    Private WithEvents ribSelectRemoveFromGroup As Elegant.Ui.Button
    Private WithEvents RibbonGroup7 As Elegant.Ui.RibbonGroup
    Private WithEvents ribSelectionNestingModeActive As Elegant.Ui.ToggleButton
    Private WithEvents ribSelectAddToParent As Elegant.Ui.SplitButton
    Private WithEvents PopupMenu6 As Elegant.Ui.PopupMenu
    Private WithEvents ribSelectAddToNewPanel As Elegant.Ui.Button
#End Region

#End Region

#Region "Evènements"
#Region "HomeLinkClick"

    ''' <summary>
    ''' Handlers are stored in the component's shared Events list under the EventHomeLinkClick key,
    ''' so the class needs no delegate field for this event.
    ''' </summary>
    Public Custom Event HomeLinkClick As EventHandler
        AddHandler(value As EventHandler)
            Events.AddHandler(EventHomeLinkClick, value)
        End AddHandler
        RemoveHandler(value As EventHandler)
            Events.RemoveHandler(EventHomeLinkClick, value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
            ' The lookup gives the combined delegate, or Nothing when no handler is registered,
            ' which is why it is checked before the call.
            Dim handler As EventHandler = CType(Events(EventHomeLinkClick), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#End Region

#Region "Context changement"
    ''' <summary>
    ''' Moves the two subscriptions from the old context to the new one, so only the current
    ''' document can trigger toolbar refreshes.
    ''' </summary>
    Private Sub OnDocCtxChanged(context As LMWebCreatorCommon.Context.DocumentContext)
        ' Setting the same context again is ignored; otherwise the handlers would be added a
        ' second time and every refresh would run twice.
        If m_context Is context Then Return
        If Not m_context Is Nothing Then
            ' The old context is unhooked before it is replaced, so it no longer calls back into
            ' this tab.
            RemoveHandler m_context.MustRefreshTextToolBar, AddressOf OnMustRefreshTextToolBar
            RemoveHandler m_context.SelectionChanged, AddressOf OnSelectionChanged
        End If
        m_context = context
        ' A Nothing context leaves the tab detached, and the m_context?. forwards below then do
        ' nothing.
        If Not context Is Nothing Then
            AddHandler m_context.MustRefreshTextToolBar, AddressOf OnMustRefreshTextToolBar
            AddHandler m_context.SelectionChanged, AddressOf OnSelectionChanged
        End If
    End Sub
#End Region


#Region "Text toolbar"

    Private Sub OnMustRefreshTextToolBar(sender As Object, e As EventArgs)
        UpdateToolbarEditText()
    End Sub

    ''' <summary>
    ''' A selection change can alter every part of the toolbar, so text, alignment, margin, padding,
    ''' dimension and docking controls are all refreshed.
    ''' </summary>
    Private Sub OnSelectionChanged(sender As Object, e As LMWebCreatorCommon.Context.DocumentContext.NamesEventArgs)
        'Text
        UpdateToolbarEditText()


        'Alignment
        UpdateToolbarContentAlignment()
        UpdateToolbarRelativeAlignment()

        'Margin
        UpdateToolbarMargin()

        'Padding
        UpdateToolbarPadding()

        'Dimensions
        UpdateToolbarDimensions()

        'Docking
        UpdateToolbarDocking()
    End Sub

    Private Sub ribSelectLink_Click(sender As Object, e As EventArgs) Handles ribHomeLink.Click
        ' Raised with Nothing for both sender and arguments, so subscribers cannot rely on either.
        RaiseEvent HomeLinkClick(Nothing, Nothing)
    End Sub

    Private Sub ribTextFontCombo_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Selection changes made while the toolbar is being filled from the document must not be
        ' treated as user edits.
        If StartUpContext.UpdateToolbar.IsProcessing Then Return

        ' An entry containing "-----" serves as a list divider. Picking it resets the combo to the
        ' first item and applies nothing.
        If InStr(ribTextFontCombo.Text, "-----") <> 0 Then
            ribTextFontCombo.SelectedIndex = 0
            Return
        End If

        If LMWebCreatorCommon.Context.AppCtx.Doc IsNot Nothing Then
            ' Fonts are applied only when exactly one object is selected. With zero or several
            ' selected, the handler skips the change but still returns focus at the end.
            Dim doAction As Boolean = LMWebCreatorCommon.Context.AppCtx.Doc.Kernel.Inner.GetNSelect() = 1

            If doAction Then
                Dim clmObj As CLMObject
                clmObj = LMWebCreatorCommon.Context.AppCtx.Doc.GetSelectedObject()
                If clmObj Is Nothing Then
                    doAction = False
                Else
                    doAction = clmObj.NeedTextToolbar
                End If
                ' This Return also skips the Focus call, so focus stays in the ribbon when the
                ' selected object has no text toolbar.
                If Not doAction Then Return

                Dim nFontItem As Integer
                Dim bFontNameFound As Boolean = False
                ' Names are compared case-insensitively. The loop stops on the first match, so a
                ' name listed twice is sent once.
                For nFontItem = 0 To ribTextFontCombo.Items.Count - 1
                    If ribTextFontCombo.Text.ToUpper = CType(ribTextFontCombo.Items(nFontItem), String).ToUpper Then
                        ' The object receives the physical font name. The combo then shows the
                        ' logical name converted back from that physical name.
                        Dim PhysicalFName As String = ConvertToPhysicalFontName(ribTextFontCombo.Text)
                        Using TextContext.EventTextToolbar.Start()
                            clmObj.RaiseTextToolbarEvent(MenuToolBarIDEvt.FONTNAME, PhysicalFName)
                        End Using
                        ribTextFontCombo.Text = ConvertToLogicalFontName(PhysicalFName)
                        bFontNameFound = True
                        Exit For
                    End If
                Next
                ' If the typed name matches no list entry, nothing is sent and the combo goes back
                ' to the object's current font.
                If Not bFontNameFound Then
                    Dim NotSureTwice As String = Nothing
                    clmObj.GetTextToolbarState(MenuToolBarIDEvt.FONTNAME, NotSureTwice)
                    Dim NotOK As String = ConvertToLogicalFontName(NotSureTwice)
                    ribTextFontCombo.Text = NotOK
                End If
            End If
            ' Gives keyboard focus back to the document after any font choice that reaches this
            ' line.
            LMWebCreatorCommon.Context.AppCtx.Doc.Focus()
        End If
    End Sub

    Private Sub ribTextFontCombo_DropDown(sender As Object, e As EventArgs)
        ' Filling the font list can take time, so a wait cursor is shown until the next state
        ' change sets it back.
        Cursor = Cursors.WaitCursor
    End Sub

    Private Sub ribTextFontCombo_StateChanged(sender As Object, e As Elegant.Ui.ControlStateChangedEventArgs)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The new value is based on the object's stored underline state, not the button's pressed
    ''' state. "1" becomes "0", and any other value, Nothing included, becomes "1".
    ''' </summary>
    Private Sub ribTextUnderline_PressedChanged(sender As Object, e As EventArgs)
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        Dim clmObj As CLMObject = LMWebCreatorCommon.Context.AppCtx.Doc.GetSelectedObject()
        Dim s As String = Nothing
        clmObj.GetTextToolbarState(MenuToolBarIDEvt.UNDERLINE, s)
        If s = "1" Then
            s = "0"
        Else
            s = "1"
        End If

        ' The event is raised inside the scope returned by TextContext.EventTextToolbar.Start. The
        ' Using block disposes that scope as soon as the call returns.
        Using TextContext.EventTextToolbar.Start()
            clmObj.RaiseTextToolbarEvent(MenuToolBarIDEvt.UNDERLINE, s)
        End Using
    End Sub

    ''' <summary>
    ''' Italic toggle, following the same read-flip-raise pattern as underline.
    ''' </summary>
    Private Sub ribTextItalic_PressedChanged(sender As Object, e As EventArgs)
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        Dim clmObj As CLMObject = LMWebCreatorCommon.Context.AppCtx.Doc.GetSelectedObject()
        Dim s As String = Nothing
        clmObj.GetTextToolbarState(MenuToolBarIDEvt.ITALIC, s)
        If s = "1" Then
            s = "0"
        Else
            s = "1"
        End If
        Using TextContext.EventTextToolbar.Start()
            clmObj.RaiseTextToolbarEvent(MenuToolBarIDEvt.ITALIC, s)
        End Using
    End Sub

    ''' <summary>
    ''' Bold toggle, following the same read-flip-raise pattern as underline.
    ''' </summary>
    Private Sub ribTextBold_PressedChanged(sender As Object, e As EventArgs)
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        Dim clmObj As CLMObject = LMWebCreatorCommon.Context.AppCtx.Doc.GetSelectedObject()
        Dim s As String = Nothing
        clmObj.GetTextToolbarState(MenuToolBarIDEvt.BOLD, s)
        If s = "1" Then
            s = "0"
        Else
            s = "1"
        End If
        Using TextContext.EventTextToolbar.Start()
            clmObj.RaiseTextToolbarEvent(MenuToolBarIDEvt.BOLD, s)
        End Using
    End Sub

    ''' <summary>
    ''' The alignment handlers pass sender and arguments to the context's text helper and do nothing
    ''' when no context is attached.
    ''' </summary>
    Private Sub ribTextAlignLeft_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignLeft.PressedChanged
        m_context?.Text.TextAlignLeft_PressedChanged(sender, e)
    End Sub

    Private Sub ribTextAlignCenter_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignCenter.PressedChanged
        m_context?.Text.TextAlignCenter_PressedChanged(sender, e)
    End Sub

    Private Sub ribTextAlignRight_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignRight.PressedChanged
        m_context?.Text.TextAlignRight_PressedChanged(sender, e)
    End Sub

    Private Sub ribTextAlignJustify_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignJustify.PressedChanged
        m_context?.Text.TextAlignJustify_PressedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The bullet and numbered list buttons are forwarded to the text helper in the same way as
    ''' alignment.
    ''' </summary>
    Private Sub ribTextBullet_Click(sender As Object, e As EventArgs) Handles ribTextBullet.Click
        m_context?.Text.TextBullet_Click(sender, e)
    End Sub

    Private Sub ribTextNumbered_Click(sender As Object, e As EventArgs) Handles ribTextNumbered.Click
        m_context?.Text.TextNumbered_Click(sender, e)
    End Sub

#End Region


End Class
