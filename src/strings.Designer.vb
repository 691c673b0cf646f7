<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "18.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class strings

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
    End Sub

    '''<summary>
    '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuaroTor.strings", GetType(strings).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
    '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property COLBLACK() As String
        Get
            Return ResourceManager.GetString("COLBLACK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLBLUE() As String
        Get
            Return ResourceManager.GetString("COLBLUE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLCUSTOM() As String
        Get
            Return ResourceManager.GetString("COLCUSTOM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLCYAN() As String
        Get
            Return ResourceManager.GetString("COLCYAN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLDARKBLUE() As String
        Get
            Return ResourceManager.GetString("COLDARKBLUE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLDARKCYAN() As String
        Get
            Return ResourceManager.GetString("COLDARKCYAN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLDARKGREEN() As String
        Get
            Return ResourceManager.GetString("COLDARKGREEN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLDARKGREY() As String
        Get
            Return ResourceManager.GetString("COLDARKGREY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLDARKRED() As String
        Get
            Return ResourceManager.GetString("COLDARKRED", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLGREEN() As String
        Get
            Return ResourceManager.GetString("COLGREEN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLGREY() As String
        Get
            Return ResourceManager.GetString("COLGREY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLKAKI() As String
        Get
            Return ResourceManager.GetString("COLKAKI", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLMAGENTA() As String
        Get
            Return ResourceManager.GetString("COLMAGENTA", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLPURPLE() As String
        Get
            Return ResourceManager.GetString("COLPURPLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLRED() As String
        Get
            Return ResourceManager.GetString("COLRED", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLWHITE() As String
        Get
            Return ResourceManager.GetString("COLWHITE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLYELLOW() As String
        Get
            Return ResourceManager.GetString("COLYELLOW", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DIFFUSION_PATH() As String
        Get
            Return ResourceManager.GetString("DIFFUSION_PATH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property hidden() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("hidden", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property lock() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lock", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property ProblemsWithDll() As String
        Get
            Return ResourceManager.GetString("ProblemsWithDll", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ACTIVATION() As String
        Get
            Return ResourceManager.GetString("RES_ACTIVATION", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ACTIVATION_FAILED() As String
        Get
            Return ResourceManager.GetString("RES_ACTIVATION_FAILED", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ACTIVATION_FAILED_TITLE() As String
        Get
            Return ResourceManager.GetString("RES_ACTIVATION_FAILED_TITLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ACTIVATION_SUCCESS_MSG() As String
        Get
            Return ResourceManager.GetString("RES_ACTIVATION_SUCCESS_MSG", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ADD_NEW_PANEL() As String
        Get
            Return ResourceManager.GetString("RES_ADD_NEW_PANEL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ADD_PARENT() As String
        Get
            Return ResourceManager.GetString("RES_ADD_PARENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ALIGNMENT_OF() As String
        Get
            Return ResourceManager.GetString("RES_ALIGNMENT_OF", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_AR_ALREADY_EXISTS() As String
        Get
            Return ResourceManager.GetString("RES_AR_ALREADY_EXISTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_AR_BANNED_SERIAL() As String
        Get
            Return ResourceManager.GetString("RES_AR_BANNED_SERIAL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_AR_ERROR() As String
        Get
            Return ResourceManager.GetString("RES_AR_ERROR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_AR_INVALID_KEY() As String
        Get
            Return ResourceManager.GetString("RES_AR_INVALID_KEY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_AR_MISSING_MANDATORY_PARAMS() As String
        Get
            Return ResourceManager.GetString("RES_AR_MISSING_MANDATORY_PARAMS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_AR_OK() As String
        Get
            Return ResourceManager.GetString("RES_AR_OK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BADLINK() As String
        Get
            Return ResourceManager.GetString("RES_BADLINK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BAR_EDIT() As String
        Get
            Return ResourceManager.GetString("RES_BAR_EDIT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BAR_ELEMENTS() As String
        Get
            Return ResourceManager.GetString("RES_BAR_ELEMENTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BAR_MENU() As String
        Get
            Return ResourceManager.GetString("RES_BAR_MENU", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BAR_OTHERS() As String
        Get
            Return ResourceManager.GetString("RES_BAR_OTHERS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BAR_TOOLBAR() As String
        Get
            Return ResourceManager.GetString("RES_BAR_TOOLBAR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BARELEMENTS() As String
        Get
            Return ResourceManager.GetString("RES_BARELEMENTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BARLIBRARY() As String
        Get
            Return ResourceManager.GetString("RES_BARLIBRARY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BARPAGES() As String
        Get
            Return ResourceManager.GetString("RES_BARPAGES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BARPALETTES() As String
        Get
            Return ResourceManager.GetString("RES_BARPALETTES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BLOCS() As String
        Get
            Return ResourceManager.GetString("RES_BLOCS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_BUYNOWTEXT() As String
        Get
            Return ResourceManager.GetString("RES_BUYNOWTEXT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CATBASE() As String
        Get
            Return ResourceManager.GetString("RES_CATBASE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CATINTERACTIVITY() As String
        Get
            Return ResourceManager.GetString("RES_CATINTERACTIVITY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CATMULTIMEDIA() As String
        Get
            Return ResourceManager.GetString("RES_CATMULTIMEDIA", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CATNAV() As String
        Get
            Return ResourceManager.GetString("RES_CATNAV", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CATPAGE() As String
        Get
            Return ResourceManager.GetString("RES_CATPAGE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CATSOCIAL() As String
        Get
            Return ResourceManager.GetString("RES_CATSOCIAL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CLOSE() As String
        Get
            Return ResourceManager.GetString("RES_CLOSE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COMPLETE() As String
        Get
            Return ResourceManager.GetString("RES_COMPLETE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CONFIRM_PAGES_DELETE() As String
        Get
            Return ResourceManager.GetString("RES_CONFIRM_PAGES_DELETE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CONTENT_ALIGNMENT_OF() As String
        Get
            Return ResourceManager.GetString("RES_CONTENT_ALIGNMENT_OF", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CONTINUE() As String
        Get
            Return ResourceManager.GetString("RES_CONTINUE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CONVERTFINISH() As String
        Get
            Return ResourceManager.GetString("RES_CONVERTFINISH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CONVERTXSCTOLWC() As String
        Get
            Return ResourceManager.GetString("RES_CONVERTXSCTOLWC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COOKIES_BANNER_FILE_NOTFOUND() As String
        Get
            Return ResourceManager.GetString("RES_COOKIES_BANNER_FILE_NOTFOUND", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COOKIES_BANNER_INVALID() As String
        Get
            Return ResourceManager.GetString("RES_COOKIES_BANNER_INVALID", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COOKIES_BANNER_NOTFOUND() As String
        Get
            Return ResourceManager.GetString("RES_COOKIES_BANNER_NOTFOUND", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COOKIES_ICON_POSITION_BottomLeft() As String
        Get
            Return ResourceManager.GetString("RES_COOKIES_ICON_POSITION_BottomLeft", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COOKIES_ICON_POSITION_BottomRight() As String
        Get
            Return ResourceManager.GetString("RES_COOKIES_ICON_POSITION_BottomRight", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COOKIES_ICON_POSITION_None() As String
        Get
            Return ResourceManager.GetString("RES_COOKIES_ICON_POSITION_None", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_COOKIES_ICON_Toolip() As String
        Get
            Return ResourceManager.GetString("RES_COOKIES_ICON_Toolip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CORRUPTPAGE() As String
        Get
            Return ResourceManager.GetString("RES_CORRUPTPAGE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CUSTOM_COLOR() As String
        Get
            Return ResourceManager.GetString("RES_CUSTOM_COLOR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_CUSTOM_STYLE() As String
        Get
            Return ResourceManager.GetString("RES_CUSTOM_STYLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DAYSLEFT1() As String
        Get
            Return ResourceManager.GetString("RES_DAYSLEFT1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DAYSLEFT2() As String
        Get
            Return ResourceManager.GetString("RES_DAYSLEFT2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DAYSLEFT3() As String
        Get
            Return ResourceManager.GetString("RES_DAYSLEFT3", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DEMO_CODE_SENT() As String
        Get
            Return ResourceManager.GetString("RES_DEMO_CODE_SENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DEMO_FAILED_TITLE() As String
        Get
            Return ResourceManager.GetString("RES_DEMO_FAILED_TITLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DIFF_CANT_CREATE() As String
        Get
            Return ResourceManager.GetString("RES_DIFF_CANT_CREATE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DIFF_CANT_DELETE() As String
        Get
            Return ResourceManager.GetString("RES_DIFF_CANT_DELETE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_DIFF_CANT_MOVE() As String
        Get
            Return ResourceManager.GetString("RES_DIFF_CANT_MOVE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_EMPTYBLOG() As String
        Get
            Return ResourceManager.GetString("RES_EMPTYBLOG", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_EMPTYRECENT() As String
        Get
            Return ResourceManager.GetString("RES_EMPTYRECENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ENVIRONMENT() As String
        Get
            Return ResourceManager.GetString("RES_ENVIRONMENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERM_MISSING_BASE_INFO() As String
        Get
            Return ResourceManager.GetString("RES_ERM_MISSING_BASE_INFO", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERM_MISSING_EMAIL() As String
        Get
            Return ResourceManager.GetString("RES_ERM_MISSING_EMAIL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERM_REGBADKEY() As String
        Get
            Return ResourceManager.GetString("RES_ERM_REGBADKEY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERM_REGENCRYPTERROR() As String
        Get
            Return ResourceManager.GetString("RES_ERM_REGENCRYPTERROR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERM_REGINVALIDKEY() As String
        Get
            Return ResourceManager.GetString("RES_ERM_REGINVALIDKEY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERM_REGINVALIDSERIAL() As String
        Get
            Return ResourceManager.GetString("RES_ERM_REGINVALIDSERIAL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERROR() As String
        Get
            Return ResourceManager.GetString("RES_ERROR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERROR_LOADING_PROJECT_FILE_CAPTION() As String
        Get
            Return ResourceManager.GetString("RES_ERROR_LOADING_PROJECT_FILE_CAPTION", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERROR_LOADING_PROJECT_FILE_TEXT() As String
        Get
            Return ResourceManager.GetString("RES_ERROR_LOADING_PROJECT_FILE_TEXT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERROREMPTY() As String
        Get
            Return ResourceManager.GetString("RES_ERROREMPTY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_ERT_REGISTER() As String
        Get
            Return ResourceManager.GetString("RES_ERT_REGISTER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_EVALUATION_EMAIL_TITLE() As String
        Get
            Return ResourceManager.GetString("RES_EVALUATION_EMAIL_TITLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_EVALUATION_SUCCESS_MSG() As String
        Get
            Return ResourceManager.GetString("RES_EVALUATION_SUCCESS_MSG", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_FILTER_LMC() As String
        Get
            Return ResourceManager.GetString("RES_FILTER_LMC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_FILTER_LWC() As String
        Get
            Return ResourceManager.GetString("RES_FILTER_LWC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_FIRST_PAGE_CHANGED() As String
        Get
            Return ResourceManager.GetString("RES_FIRST_PAGE_CHANGED", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_FOLLOW_LINK() As String
        Get
            Return ResourceManager.GetString("RES_FOLLOW_LINK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_FOOTER_ALREADY_EXIST() As String
        Get
            Return ResourceManager.GetString("RES_FOOTER_ALREADY_EXIST", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_GENERAL_BAD_HEIGHT() As String
        Get
            Return ResourceManager.GetString("RES_GENERAL_BAD_HEIGHT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_GENERAL_BAD_WIDTH() As String
        Get
            Return ResourceManager.GetString("RES_GENERAL_BAD_WIDTH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_HACK_LOCK() As String
        Get
            Return ResourceManager.GetString("RES_HACK_LOCK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_HEADER_ALREADY_EXIST() As String
        Get
            Return ResourceManager.GetString("RES_HEADER_ALREADY_EXIST", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_HOURS() As String
        Get
            Return ResourceManager.GetString("RES_HOURS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_INSTANCE_HUNTER_CannotKillProcess() As String
        Get
            Return ResourceManager.GetString("RES_INSTANCE_HUNTER_CannotKillProcess", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_INTERFACE() As String
        Get
            Return ResourceManager.GetString("RES_INTERFACE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_INVALID_METATAGS() As String
        Get
            Return ResourceManager.GetString("RES_INVALID_METATAGS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_JS_ERROR() As String
        Get
            Return ResourceManager.GetString("RES_JS_ERROR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_KB() As String
        Get
            Return ResourceManager.GetString("RES_KB", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_LOGNAME() As String
        Get
            Return ResourceManager.GetString("RES_LOGNAME", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_ADD_TO_GROUP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_ADD_TO_GROUP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_BLOG_RSS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_BLOG_RSS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_COPY() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_COPY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_CUT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_CUT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_DELETE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_DELETE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_DELETESC() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_DELETESC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_LINK() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_LINK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_PASTE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_PASTE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_PROPERTIES() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_PROPERTIES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_SELECTALL() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_SELECTALL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_EDIT_UNDO() As String
        Get
            Return ResourceManager.GetString("RES_MENU_EDIT_UNDO", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_CHECKTIME() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_CHECKTIME", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_CLEANUP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_CLEANUP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_CLOSE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_CLOSE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_DISTRIBUTEPOJECT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_DISTRIBUTEPOJECT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_EXIT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_EXIT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_LIBMANGAER() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_LIBMANGAER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_NEW() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_NEW", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_NEWPAGES() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_NEWPAGES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_NEWPROJECT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_NEWPROJECT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_OPEN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_OPEN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_PREFERENCES() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_PREFERENCES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_PRINT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_PRINT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_PROJECTPROP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_PROJECTPROP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_RECENTPROJECT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_RECENTPROJECT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_SAVE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_SAVE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_SAVEAS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_SAVEAS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FILE_SITEMAP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FILE_SITEMAP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_ALIGN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_ALIGN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_BOTTOM() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_BOTTOM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_ENLARGE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_ENLARGE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_LEFT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_LEFT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_RIGHT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_RIGHT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_TOBACK() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_TOBACK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_TOFRONT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_TOFRONT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_FORMAT_TOP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_FORMAT_TOP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_GROUP_SELECT_ALL() As String
        Get
            Return ResourceManager.GetString("RES_MENU_GROUP_SELECT_ALL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_ABOUT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_ABOUT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_CONTEXTHELP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_CONTEXTHELP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_DIDACT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_DIDACT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_FAQ() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_FAQ", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_HELP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_HELP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_HOWFORM() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_HOWFORM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_HOWHOSTSITE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_HOWHOSTSITE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_HOWHTML() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_HOWHTML", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_HOWSTATS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_HOWSTATS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_HOWTEMPLATES() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_HOWTEMPLATES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_HOWUPLOADSITE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_HOWUPLOADSITE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_UPDATE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_UPDATE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_UPGRADE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_UPGRADE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_HELP_WC2ONLINE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_HELP_WC2ONLINE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_ANIM() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_ANIM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_BLOG() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_BLOG", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_BOX() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_BOX", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_BUTTON() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_BUTTON", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_CALENDAR() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_CALENDAR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_COUNTER() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_COUNTER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_ESTAT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_ESTAT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_FLASH() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_FLASH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_FLV() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_FLV", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_FORM() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_FORM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_FORMFIELD() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_FORMFIELD", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_GALERIE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_GALERIE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_GROUP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_GROUP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_IMAGE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_IMAGE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_LINE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_LINE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_MENU() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_MENU", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_MENUSYSTEM() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_MENUSYSTEM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_MESSAGE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_MESSAGE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_METAPAGE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_METAPAGE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_METAPROJ() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_METAPROJ", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_PASSWORD() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_PASSWORD", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_SOUND() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_SOUND", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_STATUS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_STATUS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_TEXT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_TEXT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_INSERT_WEBOBJECT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_INSERT_WEBOBJECT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_OPTIONS_SITEREGEN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_OPTIONS_SITEREGEN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_PAGES_DELETE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_PAGES_DELETE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_PAGES_DUPLICATE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_PAGES_DUPLICATE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_PAGES_GOTO() As String
        Get
            Return ResourceManager.GetString("RES_MENU_PAGES_GOTO", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_PAGES_NEW() As String
        Get
            Return ResourceManager.GetString("RES_MENU_PAGES_NEW", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_PAGES_RENAME() As String
        Get
            Return ResourceManager.GetString("RES_MENU_PAGES_RENAME", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_PROJECT_MANAGER() As String
        Get
            Return ResourceManager.GetString("RES_MENU_PROJECT_MANAGER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_REMOVE_FROM_GROUP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_REMOVE_FROM_GROUP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_REMOVE_GROUP() As String
        Get
            Return ResourceManager.GetString("RES_MENU_REMOVE_GROUP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_BOLD() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_BOLD", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_BULLET() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_BULLET", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_BULLETNUM() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_BULLETNUM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_CALIGN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_CALIGN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_INDENTLEFT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_INDENTLEFT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_INDENTRIGHT() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_INDENTRIGHT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_ITALIC() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_ITALIC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_JALIGN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_JALIGN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_LALIGN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_LALIGN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_RALIGN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_RALIGN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TEXT_UNDERLINE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TEXT_UNDERLINE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TOOLS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TOOLS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TOOLS_FLASHVIDEOCONVERTER() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TOOLS_FLASHVIDEOCONVERTER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TOOLS_FTPSITEUPLOADER() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TOOLS_FTPSITEUPLOADER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_TOOLS_RSSFEEDEDITOR() As String
        Get
            Return ResourceManager.GetString("RES_MENU_TOOLS_RSSFEEDEDITOR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_ACTIVATEGRID() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_ACTIVATEGRID", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_AUTOREGEN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_AUTOREGEN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_BACK() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_BACK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_DISABLEAUTOLINK() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_DISABLEAUTOLINK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_DISABLEEFFECTS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_DISABLEEFFECTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_HOME() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_HOME", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_OUTLINE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_OUTLINE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_PAGECOLOR() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_PAGECOLOR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_REFRESH() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_REFRESH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_REGEN() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_REGEN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_SHOWGRID() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_SHOWGRID", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_VIEW_TOOLBARELEMS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_VIEW_TOOLBARELEMS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_WINDOW() As String
        Get
            Return ResourceManager.GetString("RES_MENU_WINDOW", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_WINDOW_ARRANGE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_WINDOW_ARRANGE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_WINDOW_CASCADE() As String
        Get
            Return ResourceManager.GetString("RES_MENU_WINDOW_CASCADE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_WINDOW_HORIZONTAL() As String
        Get
            Return ResourceManager.GetString("RES_MENU_WINDOW_HORIZONTAL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_WINDOW_ICONS() As String
        Get
            Return ResourceManager.GetString("RES_MENU_WINDOW_ICONS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MENU_WINDOW_VERTICAL() As String
        Get
            Return ResourceManager.GetString("RES_MENU_WINDOW_VERTICAL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_META_CHARSET() As String
        Get
            Return ResourceManager.GetString("RES_META_CHARSET", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MINUTES() As String
        Get
            Return ResourceManager.GetString("RES_MINUTES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_MUSTCHANGEWEBSITE() As String
        Get
            Return ResourceManager.GetString("RES_MUSTCHANGEWEBSITE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NB_GRP_COMMON() As String
        Get
            Return ResourceManager.GetString("RES_NB_GRP_COMMON", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NB_GRP_DATA() As String
        Get
            Return ResourceManager.GetString("RES_NB_GRP_DATA", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NB_GRP_DEPRECATED() As String
        Get
            Return ResourceManager.GetString("RES_NB_GRP_DEPRECATED", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NB_GRP_LAYOUT() As String
        Get
            Return ResourceManager.GetString("RES_NB_GRP_LAYOUT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NB_GRP_MULTIMEDIA() As String
        Get
            Return ResourceManager.GetString("RES_NB_GRP_MULTIMEDIA", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NB_GRP_SOCIAL() As String
        Get
            Return ResourceManager.GetString("RES_NB_GRP_SOCIAL", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NEEDCONVERTPROJECT() As String
        Get
            Return ResourceManager.GetString("RES_NEEDCONVERTPROJECT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NEEDCONVERTPROJECTMC() As String
        Get
            Return ResourceManager.GetString("RES_NEEDCONVERTPROJECTMC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NEWGROUP() As String
        Get
            Return ResourceManager.GetString("RES_NEWGROUP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NEWPAGENAMETEXTE() As String
        Get
            Return ResourceManager.GetString("RES_NEWPAGENAMETEXTE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NEWPAGENAMETITLE() As String
        Get
            Return ResourceManager.GetString("RES_NEWPAGENAMETITLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NO_SELECTION() As String
        Get
            Return ResourceManager.GetString("RES_NO_SELECTION", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_NOBATCHINFO() As String
        Get
            Return ResourceManager.GetString("RES_NOBATCHINFO", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_OPT_ELIXIR() As String
        Get
            Return ResourceManager.GetString("RES_OPT_ELIXIR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_OPTION_NOT_AVAILABLE() As String
        Get
            Return ResourceManager.GetString("RES_OPTION_NOT_AVAILABLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PAG_FILESPEC() As String
        Get
            Return ResourceManager.GetString("RES_PAG_FILESPEC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PAGE_COOKIES_BANNER_DESCRIPTION() As String
        Get
            Return ResourceManager.GetString("RES_PAGE_COOKIES_BANNER_DESCRIPTION", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PAGE_COOKIES_BANNER_MC_PAG() As String
        Get
            Return ResourceManager.GetString("RES_PAGE_COOKIES_BANNER_MC_PAG", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PAGE_COOKIES_BANNER_PAG() As String
        Get
            Return ResourceManager.GetString("RES_PAGE_COOKIES_BANNER_PAG", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PAGE_NOT_FOUND() As String
        Get
            Return ResourceManager.GetString("RES_PAGE_NOT_FOUND", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PAGEFOLDERERR() As String
        Get
            Return ResourceManager.GetString("RES_PAGEFOLDERERR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PALETTE_CHANGE_WARN() As String
        Get
            Return ResourceManager.GetString("RES_PALETTE_CHANGE_WARN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PALETTE_NAME() As String
        Get
            Return ResourceManager.GetString("RES_PALETTE_NAME", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PRIVACY_POLICY() As String
        Get
            Return ResourceManager.GetString("RES_PRIVACY_POLICY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PRIVACY_POLICY_TITLE() As String
        Get
            Return ResourceManager.GetString("RES_PRIVACY_POLICY_TITLE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PROJECT() As String
        Get
            Return ResourceManager.GetString("RES_PROJECT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PROJECT_CANT_HAVE_OTHER_PROJECTS_UNDER() As String
        Get
            Return ResourceManager.GetString("RES_PROJECT_CANT_HAVE_OTHER_PROJECTS_UNDER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_PROJECT_EXISTS() As String
        Get
            Return ResourceManager.GetString("RES_PROJECT_EXISTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_REFRESH_OBJECTS() As String
        Get
            Return ResourceManager.GetString("RES_REFRESH_OBJECTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_REG_LANG() As String
        Get
            Return ResourceManager.GetString("RES_REG_LANG", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_REGKEY() As String
        Get
            Return ResourceManager.GetString("RES_REGKEY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_REMOVEPROJECTS() As String
        Get
            Return ResourceManager.GetString("RES_REMOVEPROJECTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_RENPAG_EXISTS() As String
        Get
            Return ResourceManager.GetString("RES_RENPAG_EXISTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_RENPAG_INVALIDCHARS() As String
        Get
            Return ResourceManager.GetString("RES_RENPAG_INVALIDCHARS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_RENPAG_INVALIDFILE() As String
        Get
            Return ResourceManager.GetString("RES_RENPAG_INVALIDFILE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_RENPAG_PAGEXT() As String
        Get
            Return ResourceManager.GetString("RES_RENPAG_PAGEXT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_RENPAG_RENERR() As String
        Get
            Return ResourceManager.GetString("RES_RENPAG_RENERR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_REPOSITORY() As String
        Get
            Return ResourceManager.GetString("RES_REPOSITORY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_SECONDS() As String
        Get
            Return ResourceManager.GetString("RES_SECONDS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_SECS() As String
        Get
            Return ResourceManager.GetString("RES_SECS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_SELECT_ELEMENT() As String
        Get
            Return ResourceManager.GetString("RES_SELECT_ELEMENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_SELECTED_CONTAINERS() As String
        Get
            Return ResourceManager.GetString("RES_SELECTED_CONTAINERS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_SERIAL_EMAIL_NOTFOUND() As String
        Get
            Return ResourceManager.GetString("RES_SERIAL_EMAIL_NOTFOUND", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_SIMPLIFIED() As String
        Get
            Return ResourceManager.GetString("RES_SIMPLIFIED", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_SUCCESS() As String
        Get
            Return ResourceManager.GetString("RES_SUCCESS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_TIMEBOMB_EXPIRED() As String
        Get
            Return ResourceManager.GetString("RES_TIMEBOMB_EXPIRED", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_TOOLBARCOLORS() As String
        Get
            Return ResourceManager.GetString("RES_TOOLBARCOLORS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_TOOLBARELEMENTS() As String
        Get
            Return ResourceManager.GetString("RES_TOOLBARELEMENTS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_TOOLBARLIB() As String
        Get
            Return ResourceManager.GetString("RES_TOOLBARLIB", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_TOOLBARPAGES() As String
        Get
            Return ResourceManager.GetString("RES_TOOLBARPAGES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_TOOLBARRESET() As String
        Get
            Return ResourceManager.GetString("RES_TOOLBARRESET", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_TXT_NEXTLINK() As String
        Get
            Return ResourceManager.GetString("RES_TXT_NEXTLINK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_UNABLE_OPEN() As String
        Get
            Return ResourceManager.GetString("RES_UNABLE_OPEN", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_VIEWWITH() As String
        Get
            Return ResourceManager.GetString("RES_VIEWWITH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_WARNING() As String
        Get
            Return ResourceManager.GetString("RES_WARNING", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property RES_WEB_REGENERATING() As String
        Get
            Return ResourceManager.GetString("RES_WEB_REGENERATING", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property SameVersionRequiredDownloadMC() As String
        Get
            Return ResourceManager.GetString("SameVersionRequiredDownloadMC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property SameVersionRequiredDownloadWC() As String
        Get
            Return ResourceManager.GetString("SameVersionRequiredDownloadWC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property unlock() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("unlock", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property visible() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("visible", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Class
