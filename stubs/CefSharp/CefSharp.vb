' Stand-in for CefSharp (the embedded Chromium browser, not used here): the namespaces the code imports.
Namespace Global.CefSharp
    Namespace WinForms
    End Namespace
End Namespace
