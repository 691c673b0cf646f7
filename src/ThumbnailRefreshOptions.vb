''' <summary>
''' Selects which thumbnails get refreshed: none, only the selected items, or all of them.
''' </summary>
Public Enum ThumbnailRefreshOptions
    None
    SelectedItemsOnly
    AllItems
End Enum
