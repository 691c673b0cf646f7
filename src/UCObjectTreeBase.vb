''' <summary>
''' A base user control for an object tree, whose overridable members do nothing unless a derived
''' class overrides them. Derived classes raise the KeyboardShortcutEvent and ContextMenuCalled
''' events through the protected On... methods. AddNewObject is the only member here that calls
''' another: it falls through to ReloadAll.
''' </summary>
Public Class UCObjectTreeBase
    Inherits UserControl

    Public Event KeyboardShortcutEvent(e As PreviewKeyDownEventArgs)

    Public Event ContextMenuCalled(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Overriding this without calling the base method stops ContextMenuCalled from being raised.
    ''' </summary>
    Protected Overridable Sub OnContextMenuCalled(sender As Object, e As EventArgs)
        RaiseEvent ContextMenuCalled(sender, e)
    End Sub

    Protected Overridable Sub OnKeyboardShortcutEvent(e As PreviewKeyDownEventArgs)
        RaiseEvent KeyboardShortcutEvent(e)
    End Sub

    ''' <summary>
    ''' The array is passed ByRef, so an override can replace the caller's array; this base version
    ''' leaves it unchanged.
    ''' </summary>
    Public Overridable Sub SelectionChanged(ByRef names() As String)


    End Sub

    Public Overridable Sub DuplicatedObject(name As String)

    End Sub

    Public Overridable Sub RemoveObject(name As String)
    End Sub

    Public Overridable Sub RemoveObjects(names() As String)
    End Sub

    Public Overridable Sub MoveSelectedObjectsToParent(p1 As String)
    End Sub

    ''' <summary>
    ''' Returns False here, so a base instance reports that no context menu can be shown.
    ''' </summary>
    Public Overridable Function CanShowContextMenu() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Ignores obj and rebuilds the whole tree through ReloadAll, which has no effect unless a
    ''' derived class overrides it.
    ''' </summary>
    Public Overridable Sub AddNewObject(obj As LMHypKernelWrp11.CLMObject)
        ReloadAll()
    End Sub

    ''' <summary>
    ''' The getter always returns False and the setter discards the value, so group mode stays off
    ''' unless overridden.
    ''' </summary>
    Public Overridable Property GroupMode() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Sub ClearAll()

    End Sub

    Public Overridable Sub ReloadAll()

    End Sub

    Public Overridable Sub EnsureVisisble(Optional ByVal nodeLabel As String = Nothing)

    End Sub

    Public Overridable Sub RefreshVisibleNodes(ByVal mode As ThumbnailRefreshOptions, ByVal selectionsOnly As Boolean)

    End Sub


    Public Overridable Sub RefreshVisibleNodesAsync(ByVal mode As ThumbnailRefreshOptions, ByVal selectionsOnly As Boolean)
    End Sub

    Public Overridable Sub SetKernel(kern As LMHypKernelWrp11.CLMKernel)

    End Sub

    Public Overridable Sub RenameObject(OldName As String, NewName As String)

    End Sub
End Class
