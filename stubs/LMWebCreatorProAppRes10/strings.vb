' Stand-in for the maker's resource library LMWebCreatorProAppRes10 (not to be had): its strings come from the program's own QuaroTor.strings resources, same keys.
Namespace Global.LMWebCreatorProAppRes10

    Public Class strings
        Public Shared ReadOnly Property RES_COOKIES_BANNER_FILE_NOTFOUND As String = Global.QuaroTor.strings.RES_COOKIES_BANNER_FILE_NOTFOUND
        Public Shared ReadOnly Property RES_COOKIES_BANNER_NOTFOUND As String = Global.QuaroTor.strings.RES_COOKIES_BANNER_NOTFOUND
        Public Shared ReadOnly Property RES_COOKIES_ICON_POSITION_BottomLeft As String = Global.QuaroTor.strings.RES_COOKIES_ICON_POSITION_BottomLeft
        Public Shared ReadOnly Property RES_COOKIES_ICON_POSITION_BottomRight As String = Global.QuaroTor.strings.RES_COOKIES_ICON_POSITION_BottomRight
        Public Shared ReadOnly Property RES_COOKIES_ICON_POSITION_None As String = Global.QuaroTor.strings.RES_COOKIES_ICON_POSITION_None
        Public Shared ReadOnly Property RES_COOKIES_ICON_Toolip As String = Global.QuaroTor.strings.RES_COOKIES_ICON_Toolip
        Public Shared ReadOnly Property RES_PAGE_COOKIES_BANNER_DESCRIPTION As String = Global.QuaroTor.strings.RES_PAGE_COOKIES_BANNER_DESCRIPTION
        Public Shared ReadOnly Property RES_PAGE_COOKIES_BANNER_MC_PAG As String = Global.QuaroTor.strings.RES_PAGE_COOKIES_BANNER_MC_PAG
        Public Shared ReadOnly Property RES_PAGE_COOKIES_BANNER_PAG As String = Global.QuaroTor.strings.RES_PAGE_COOKIES_BANNER_PAG
    End Class

End Namespace
