' Stand-in for the maker's LMObjectsFactoryCommon library (not to be had): each web address is a preference setting whose default is a placeholder address.
Namespace Global.LMObjectsFactoryCommon

    Public Class links
        Public Shared ReadOnly Property Documentation As String = Setting("LinkDocumentation", "https://www.example.com/documentation")
        Public Shared ReadOnly Property Hosting As String = Setting("LinkHosting", "https://www.example.com/hosting")
        Public Shared ReadOnly Property BuyWC8D As String = Setting("LinkBuy", "https://www.example.com/buy?product=quarotor")
        Public Shared ReadOnly Property DALSATIX_Site As String = Setting("LinkSite", "https://www.example.com/")
        Public Shared ReadOnly Property Download_FTPSiteManager As String = Setting("LinkDownload", "https://www.example.com/download")
        Public Shared ReadOnly Property CookieHelp As String = Setting("LinkCookieHelp", "https://www.example.com/cookies")

        Private Shared Function Setting(key As String, defaultValue As String) As String
            Return LMWebCreatorCommon.Context.AppCtx.Preference.GetSetting(key, defaultValue)
        End Function
    End Class

End Namespace
