' Main-window code that opens project and page files, reacts to docking, drag, keyboard and window
' messages, and tidies up when the application closes. OpenDocuments, OpenDocumentsMobile,
' drag-and-drop and the copy-data message handler all pass a path to OpenDocument. OpenDocument
' first closes the current FormDocument and stops if that close is refused, then calls
' OpenDocumentInner. OpenDocumentInner either focuses a window already holding the project, or
' builds a hidden FormDocument, loads the project through its Context and kernel, and does one of
' three things: repairs an unreadable project, converts an old-version project and reopens the
' copy, or loads the pages and refreshes ribbons, tool bars and preferences. The closing handler
' saves docking layout, window bounds and preferences, prunes cache and temp folders older than 48
' hours, and disposes m_preference and m_apputil, so nothing may use them after it runs.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports System.IO
Imports System.Text
Imports LMObjectsFactoryCommon

Imports System.Data.OleDb
Imports LMWebCreatorCommon
Imports LMWebCreatorCommon.Forms
Imports LMHypAppWRP11
Imports LMHypKernelWrp11

Imports LitJSON
Imports LMObjectsFactory
Imports Elegant.Ui
Imports System.Xml.Serialization
Imports LMWebCreatorCommon.Utility
Imports MagicLibrary.ServerFileManager
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports CefSharp
Imports CefSharp.WinForms

Imports System.Net
Imports System.Web

Imports System.Net.Http
Imports LMWebCreatorKernelRes11

Partial Public Class FormApp
    Inherits Form
    Implements IFormWithLoading

#Region "Ouverture des projets"
    ''' <summary>
    ''' Entry point for opening a file; ProjetName may be a project or a page path and may still
    ''' carry surrounding quotes, which OpenDocumentInner removes.
    ''' </summary>
    Friend Sub OpenDocument(ProjetName As String, opt As OpenDocumentOption)
        Dim oConverter As JsonToPagConverter = New JsonToPagConverter(ProjetName)
        ' The JSON-to-page conversion runs on the raw path before short-name expansion and before
        ' the current document is closed, so it happens even when the open is later abandoned.
        oConverter.convertJsonToPag()
        ' A "~" marks a possible 8.3 short path; GetLongPathName expands it so the name compares
        ' equal to the Filename of an already open project.
        If ProjetName.Contains("~") Then
            Dim lpszShortPath As StringBuilder
            lpszShortPath = New StringBuilder(4096)
            GetLongPathName(ProjetName, lpszShortPath, lpszShortPath.Capacity)
            ' The buffer stays empty when expansion fails, so the original name is kept in that
            ' case.
            If lpszShortPath.Length > 0 Then
                ProjetName = lpszShortPath.ToString
            End If
        End If

        If FormDocument IsNot Nothing Then
            ' With unsaved changes, the close handler may ask the user; if FormDocument is still
            ' set afterwards, the close was cancelled, the backstage view comes back and nothing
            ' is opened.
            If FormDocument.m_kernel.NeedSave Then
                BackstageView1.Visible = False
                ribFileClose_Click(Nothing, Nothing)
                If FormDocument IsNot Nothing Then
                    BackstageView1.Visible = True
                    Return
                End If
            Else ' on fait comme si on avait choisis close sans save
                ribFileClose_Click(Nothing, Nothing)
            End If
        End If
        OpenDocumentInner(ProjetName, opt)
    End Sub


    ''' <summary>
    ''' ByRef lets the quote-stripped, page-resolved or converted path flow back to the caller.
    ''' ProjetName must be non-empty, because Chars(0) is read without a check.
    ''' </summary>
    Private Sub OpenDocumentInner(ByRef ProjetName As String, opt As OpenDocumentOption)
        If ProjetName.Chars(0) = """" Then
            ProjetName = ProjetName.Replace("""", "")
        End If
        Dim selectedPage As String = ""
        ' For a .pag file, the page is remembered in selectedPage and the owning project is looked
        ' up. With a String, "= Nothing" is also true for "", so an empty result aborts too.
        If ProjetName.ToUpper.EndsWith(".PAG") Then
            selectedPage = ProjetName
            ProjetName = PageContext.GetProjectFromPage(selectedPage)
            If (ProjetName = Nothing) Then
                Exit Sub
            End If
        End If

        Dim ndoc, i As Integer
        ndoc = MdiChildren.Length
        ' Only one window per project: a match on Filename brings that window forward and, if a
        ' page was given, switches to it without reloading.
        For i = 0 To ndoc - 1
            If TypeOf MdiChildren(i) Is FormDocument Then
                Dim f As FormDocument
                f = CType(MdiChildren(i), FormDocument)
                If f.Context.Project.Filename = ProjetName Then
                    ' already loaded 
                    f.Select()
                    If selectedPage = "" Then
                        Exit Sub
                    End If
                    SwitchToPage(selectedPage, 0)
                    Exit Sub
                End If
            End If
        Next

        ' The loading indicator is disposed at End Using, including on every Exit Sub inside the
        ' block and on the recursive reopen below.
        Using task = LoadingHelper.StartLoading().Result
            Dim optView As Boolean
            ' An invalid license opens the document in view-only mode (optView True).
            If CoreCtx.LicenseIsValid = False Then
                optView = True
            Else
                optView = False
            End If

            Dim f As FormDocument
            ' The window is parented, maximized and kept hidden until the project has loaded, so a
            ' failed load closes it without it ever being shown.
            f = New FormDocument(m_taskMgr, optView)
            f.Left = 200
            f.Top = 300
            f.MdiParent = Me
            f.WindowState = FormWindowState.Maximized
            f.Hide()

            f.SetPreference(m_preference)

            ' Silent mode is set on the kernel before LoadFile so that loading runs through a
            ' kernel already configured this way.
            f.m_kernel.SetSilent(-1)
            f.Context.Project.LoadFile(ProjetName)

            Dim xsize, ysize As Double
            Dim forcinginitscrollbar As Integer

            ' Version 0 is treated as a failed read. If the user agrees, the file is backed up and
            ' a first page is picked again before reloading.
            If (f.Context.Project.Version = 0) Then
                Dim result As DialogResult = System.Windows.Forms.MessageBox.Show(strings.RES_ERROR_LOADING_PROJECT_FILE_TEXT, strings.RES_ERROR_LOADING_PROJECT_FILE_CAPTION,
                                                                                         MessageBoxButtons.YesNo)
                If result <> DialogResult.Yes Then
                    f.CleanAll()
                    f.Close()
                    Exit Sub
                End If
                Dim szFileBak As String = ProjetName & ".bak"
                ' The backup name grows until it is unused, for example site.lwc.bak, then
                ' site.lwc.bak.bak, so earlier backups are never overwritten.
                While IO.File.Exists(szFileBak)
                    szFileBak &= ".bak"
                End While
                System.IO.File.Copy(ProjetName, szFileBak)
                Dim oProjStart = New System.IO.FileInfo(ProjetName)
                Dim pagfiles As System.IO.FileInfo() = oProjStart.Directory.GetFiles("*.pag", SearchOption.AllDirectories)


                ' index.pag, matched case-insensitively anywhere under the project folder, wins.
                ' Otherwise the first .pag returned by the search is used. With no page files,
                ' FirstPageFilename is left unchanged.
                If (pagfiles.Any) Then
                    Dim oindex = pagfiles.FirstOrDefault(Function(p) p.Name.ToLowerInvariant() = "index.pag")

                    f.Context.Project.FirstPageFilename = If(oindex Is Nothing, pagfiles.First(), oindex).FullName
                End If
                f.Context.SaveProject()

                f.Context.Project.LoadFile(ProjetName)
            End If

            f.MdiParent = Me
            f.Show()

            ' Cycles the ribbon through pageTab and back, so accueilTab ends up as the current
            ' tab.
            ribFormApp.CurrentTabPage = accueilTab
            ribFormApp.CurrentTabPage = pageTab
            ribFormApp.CurrentTabPage = accueilTab


            ' fillPct is a percentage. For example, 80 gives xsize = ysize = 0.8 and
            ' forcinginitscrollbar 0, while 0 means full size (1, 1) with forcinginitscrollbar 2.
            If f.Context.Project.fillPct <> 0 Then
                xsize = f.Context.Project.fillPct / 100
                ysize = f.Context.Project.fillPct / 100
                forcinginitscrollbar = 0
            Else
                xsize = 1
                ysize = 1
                forcinginitscrollbar = 2
            End If
            f.m_kernel.SetDHTMLProjectPosition(f.Context.Project.startPage, f.Context.Project.FirstPageFilename, "", False, forcinginitscrollbar, f.Context.Project.projectAlignment, xsize, ysize)


            ' The kernel receives UseAdmin as the text "True" or "False", not as a number.
            If f.Context.Project.UseAdmin <> 0 Then
                f.m_kernel.SetApplicationData("UseAdmin", "True")
            Else
                f.m_kernel.SetApplicationData("UseAdmin", "False")
            End If

            If (f.Context.Project.Version <= LMWebCreatorCommon.VersionUtilities.VersionStringToDouble("10.2.0.13")) Then

                ' mise ajour

                If opt <> OpenDocumentOption.InPlaceUpdate Then

                    Dim resstr As String = "RES_NEEDCONVERTPROJECT"
                    If CoreCtx.IsMobile Then
                        resstr = "RES_NEEDCONVERTPROJECTMC"
                    End If

                    Dim resb As MsgBoxResult = MsgBox(AppCtx.ResManString.GetString(resstr), CType(MsgBoxStyle.OkCancel, MsgBoxStyle), AppCtx.ResManString.GetString("RES_WARNING"))
                    If resb = MsgBoxResult.Cancel Then
                        f.CleanAll()
                        f.Close()
                        Exit Sub
                    End If


                    Dim nfOld As New System.IO.FileInfo(ProjetName)
                    Dim sNewProject As String
                    ' Builds a sibling folder for the copy. For example, C:\Sites\Shop\shop.lwc
                    ' becomes C:\Sites\Shop_V8\shop_V8.lwc; if Shop_V8 already exists, Shop_V8(2),
                    ' Shop_V8(3)… are tried until a free name is found.
                    Dim sShortName As String = nfOld.Name.Substring(0, nfOld.Name.Length - nfOld.Extension.Length)
                    If Not (IO.Directory.Exists(nfOld.DirectoryName & "_V8")) Then
                        sNewProject = nfOld.DirectoryName & "_V8\" & sShortName & "_V8" & nfOld.Extension
                    Else
                        Dim ik As Integer = 2
                        While IO.Directory.Exists(nfOld.DirectoryName & "_V8(" & ik & ")")
                            ik += 1
                        End While
                        sNewProject = nfOld.DirectoryName & "_V8(" & ik & ")\" & sShortName & "_V8(" & ik & ")" & nfOld.Extension
                    End If
                    ' SaveProjectAs delegates to BackupManager.SaveAs. When it reports failure,
                    ' the window is closed and the original project stays as it was.
                    If Not (SaveProjectAs(f.Context.Project.Filename, sNewProject)) Then
                        f.Close()
                        Exit Sub
                    End If
                    ProjetName = sNewProject
                End If

                ' Reloads whatever ProjetName now points to: the copy, or the original during an
                ' in-place update. It then repeats the position and UseAdmin setup for that file
                ' before saving it.
                f.Context.Project.LoadFile(ProjetName)

                If f.Context.Project.fillPct <> 0 Then
                    xsize = f.Context.Project.fillPct / 100
                    ysize = f.Context.Project.fillPct / 100
                    forcinginitscrollbar = 0
                Else
                    xsize = 1
                    ysize = 1
                    forcinginitscrollbar = 2
                End If
                f.m_kernel.SetDHTMLProjectPosition(f.Context.Project.startPage, f.Context.Project.FirstPageFilename, "", False, forcinginitscrollbar, f.Context.Project.projectAlignment, xsize, ysize)

                If f.Context.Project.UseAdmin <> 0 Then
                    f.m_kernel.SetApplicationData("UseAdmin", "True")
                Else
                    f.m_kernel.SetApplicationData("UseAdmin", "False")
                End If

                f.Context.SaveProject()
                ' Handlers are removed before FormConvertProject takes the form and kernel,
                ' together with the project folder that it works on.
                f.RemoveAllHandlers()
                Dim nf As New System.IO.FileInfo(ProjetName)
                Dim nd As New System.IO.DirectoryInfo(nf.DirectoryName)
                Dim ffc As New FormConvertProject(f, f.m_kernel, nd)
                ffc.ShowDialog(Me)
                If ffc.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    f.CleanAll()
                    f.Close()
                    Exit Sub
                Else
                    'en in-place update, on enregistre le projet (changement de version) à la fin de la mise à jour 
                    'donc c'est inutile d'afficher le message 
                    If opt <> OpenDocumentOption.InPlaceUpdate Then
                        MsgBox(AppCtx.ResManString.GetString("RES_CONVERTFINISH") & vbCrLf & ProjetName)
                    End If
                End If
                ' The conversion window is always discarded. The recursive call then reruns the
                ' whole sequence for the converted path, including the already-loaded check and
                ' the version test, while the outer loading task is still open.
                f.CleanAll()
                f.Close()
                OpenDocumentInner(ProjetName, opt)
                Exit Sub

            Else
                ' projfilepath and parentpath are only built here; they are not read later in this
                ' method.
                Dim projfile As FileInfo
                projfile = New FileInfo(ProjetName)
                Dim projfilepath, parentpath As String
                projfilepath = projfile.Directory.FullName & "\"
                If projfile.Directory.Parent IsNot Nothing Then
                    parentpath = projfile.Directory.Parent.FullName & "\"
                End If

                'If source pag exists, param selectedPage contain the path.

                f.m_kernel.SetupjQTempDir()


                Dim err As Boolean
                err = False

                ' A False return and an exception are handled the same way: the window closes and
                ' the method leaves before preferences or ribbons are touched.
                Try
                    If Not (f.LoadFile(ProjetName, selectedPage)) Then
                        err = True
                    End If

                Catch
                    err = True
                End Try

                If err Then
                    f.Close()
                    Refresh()
                    Exit Sub
                End If
            End If

            ' Reached only after a successful load. The object tree and preferences are bound to
            ' the new kernel, and the path is recorded in history and saved before the recent list
            ' and ribbons are refreshed from it.
            m_FormBarListElements.UcObjectTree1.SetKernel(f.m_kernel)
            m_preference.SetKenelPreference(f.m_kernel)
            m_preference.SetHistoryFile(ProjetName)
            m_preference.Save()

            UpdateListViewRecent()
            f.UpdateListPages()
            UpdateProjectRibbon()
            UpdateRibPages()


            ' The bloc bar exists only outside mobile mode, so its Init is skipped there, as in
            ' the show/hide handlers.
            If Not (CoreCtx.IsMobile) Then
                m_FormBarBlocs.Init()

            End If
            UpdateRibPalette()
        End Using
    End Sub

    ''' <summary>
    ''' Only the first file is considered. The extension is everything after the last dot; without a
    ''' dot, InStrRev gives 0 and the whole name becomes ext.
    ''' </summary>
    Public Sub OpenDocuments(filenames As String())
        If filenames.Length = 0 Then
            Exit Sub
        End If
        ' The variants ending in a double quote accept paths that are still wrapped in quotes;
        ' OpenDocumentInner strips those quotes later.
        Dim SPage As String = "PAG" & Chr(34)
        Dim SProject As String = "XSC" & Chr(34)
        Dim SProjectNew As String = "LWC" & Chr(34)

        Dim iDot As Integer
        iDot = InStrRev(filenames(0), ".")
        Dim ext As String
        ext = Mid(filenames(0), iDot + 1, Len(filenames(0)) - iDot)

        If ext Is Nothing Then Return
        ext = UCase(ext)
        ' For example, "C:\a\site.lwc" (with its quotes) gives ext LWC" after UCase and is opened,
        ' while any other extension is ignored without a message.
        If (ext = "PAG" Or ext = SPage Or ext = "XSC" Or ext = SProject Or ext = "LWC" Or ext = SProjectNew) Then
            OpenDocument(filenames(0), OpenDocumentOption.None)
        End If
    End Sub
    ''' <summary>
    ''' Mobile counterpart of OpenDocuments: only .lmc files, with or without a trailing quote, are
    ''' opened.
    ''' </summary>
    Public Sub OpenDocumentsMobile(filenames As String())
        If filenames.Length = 0 Then
            Exit Sub
        End If
        Dim SPage As String = "LMC" & Chr(34)
        Dim iDot As Integer
        iDot = InStrRev(filenames(0), ".")
        Dim ext As String
        ext = Mid(filenames(0), iDot + 1, Len(filenames(0)) - iDot)
        If ext Is Nothing Then Return
        ext = UCase(ext)
        If (ext = "LMC" Or ext = SPage) Then
            OpenDocument(filenames(0), OpenDocumentOption.None)
        End If
    End Sub

#End Region
#Region "Verification modeles bloc"
    ''' <summary>
    ''' Depth-first search that returns True as soon as a folder at any depth holds a .lwc, .xsc or
    ''' .lmc file. The parameter is reused as the loop variable for subfolders. In .NET, a
    ''' three-letter extension pattern also matches longer extensions that start with it.
    ''' </summary>
    Private Function CheckIfLWCExistInPath(folder As String) As Boolean
        If Not IO.Directory.Exists(folder) Then
            Return False
        End If
        If (IO.Directory.GetFiles(folder, "*.lwc").Length > 0) Then
            Return True
        End If
        If (IO.Directory.GetFiles(folder, "*.xsc").Length > 0) Then
            Return True
        End If
        If (IO.Directory.GetFiles(folder, "*.lmc").Length > 0) Then
            Return True
        End If
        Dim lisub() As String = IO.Directory.GetDirectories(folder)
        For Each folder In lisub
            If CheckIfLWCExistInPath(folder) Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region
    ''' <summary>
    ''' Reports success or failure of the copy; OpenDocumentInner stops the conversion on False.
    ''' </summary>
    Private Function SaveProjectAs(curproject As String, newproject As String) As Boolean
        Dim b As BackupManager = New BackupManager(Me)
        Return b.SaveAs(curproject, newproject)

    End Function
    ''' <summary>
    ''' Keeps each bar's formvisible flag in step with the docking manager when its content is
    ''' shown. m_cblocs is consulted only outside mobile mode.
    ''' </summary>
    Private Sub ShowToolElements_Events(c As Crownwood.Magic.Docking.Content, cea As EventArgs) Handles m_manager.ContentShown
        If c Is m_clistelements Then
            m_FormBarListElements.formvisible = True
        End If
        If (c Is m_ctpages) Then
            m_FormBarPages.formvisible = True
        End If
        If Not (CoreCtx.IsMobile) Then
            If (c Is m_cblocs) Then
                m_FormBarBlocs.formvisible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the shown handler: hiding a docked content clears the matching formvisible flag.
    ''' </summary>
    Private Sub HideToolElements_Events(c As Crownwood.Magic.Docking.Content, cea As EventArgs) Handles m_manager.ContentHidden
        If c Is m_clistelements Then
            m_FormBarListElements.formvisible = False
        End If
        If (c Is m_ctpages) Then
            m_FormBarPages.formvisible = False
        End If
        If Not (CoreCtx.IsMobile) Then
            If (c Is m_cblocs) Then
                m_FormBarBlocs.formvisible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Any failure, including a missing cache path, is swallowed so that cleanup never blocks
    ''' shutdown. Per-file failures are skipped further down.
    ''' </summary>
    Private Sub CleanCache()
        Try
            Dim cacheDir As String
            KernelCtx.BidonKernel.GetCacheDir(cacheDir)
            Dim di As System.IO.DirectoryInfo
            di = New DirectoryInfo(cacheDir)
            DrillDownCache(di)

            ' The temp folder used here is an application-specific subfolder of the system temp
            ' path.
            Dim tmppath = System.IO.Path.GetTempPath & "DALSATIX Web Creator\"
            di = New DirectoryInfo(tmppath)
            DrillDownTmpDir(di)

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Deletes files whose creation time is more than 48 hours old, at every depth. Folders are
    ''' kept, even when they end up empty.
    ''' </summary>
    Private Sub DrillDownCache(startdir As System.IO.DirectoryInfo)
        If Not startdir.Exists Then
            Exit Sub
        End If
        Dim fi As System.IO.FileInfo
        For Each fi In startdir.GetFiles
            Dim ts As TimeSpan = Now.Subtract(fi.CreationTime)
            If ts.TotalHours > 48 Then
                Try
                    fi.Delete()
                Catch

                End Try
            End If
        Next
        Dim subdir As System.IO.DirectoryInfo
        For Each subdir In startdir.GetDirectories
            DrillDownCache(subdir)
        Next
    End Sub
    ''' <summary>
    ''' Only the direct subfolders are checked, by their own creation time; an old one is deleted
    ''' with all its contents. Files lying at the root are left alone.
    ''' </summary>
    Private Sub DrillDownTmpDir(startdir As System.IO.DirectoryInfo)
        If Not startdir.Exists Then
            Exit Sub
        End If

        Dim fi As System.IO.DirectoryInfo
        For Each fi In startdir.GetDirectories
            Dim ts As TimeSpan = Now.Subtract(fi.CreationTime)
            If ts.TotalHours > 48 Then
                Try
                    System.IO.Directory.Delete(fi.FullName, True)
                Catch

                End Try
            End If
        Next
    End Sub
#Region "Evenements"
    ''' <summary>
    ''' Any FormDocument with m_allowClose False cancels the whole shutdown before anything is
    ''' released or saved.
    ''' </summary>
    Private Sub FormApp_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        e.Cancel = False
        Dim i, ndoc As Integer
        Dim x As Long, y As Long, w As Long, h As Long, z As Long
        Dim z1 As Double
        Dim splitRatio As Double
        ndoc = MdiChildren.Length
        For i = 0 To ndoc - 1
            If TypeOf MdiChildren(i) Is FormDocument Then
                Dim f As FormDocument
                f = CType(MdiChildren(i), FormDocument)
                If f.m_allowClose = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Next
        ' From here on, errors are ignored line by line, so each later save and dispose is still
        ' tried even if an earlier step fails.
        On Error Resume Next

        If m_FormBarListElements IsNot Nothing Then
            m_FormBarListElements.UcObjectTree1.ClearAll()
        End If
        m_UcElement.CleanObjectsNotManageTabelems()
        ' m_closing is set before the message hook is released and the idle handler removed.
        m_closing = True
        MainWinSC.ReleaseHandle()
        CleanCache()
        RemoveHandler Application.Idle, AddressOf OnIdle

        SaveMenuLayout()
        m_preference.GetApplicationBound(x, y, w, h, z, z1)
        Dim fiApplication As FileInfo = New System.IO.FileInfo(Application.ExecutablePath)
        ' The docking layout goes to MAGIC.XML in a folder per executable name under the roaming
        ' application data folder. The folder is created first, because the save expects it to
        ' exist.
        Dim saCacheFilename As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "DALSATIX\" & fiApplication.Name & "\"
        If Not (IO.Directory.Exists(saCacheFilename)) Then
            System.IO.Directory.CreateDirectory(saCacheFilename)
        End If
        saCacheFilename &= "MAGIC.XML"
        m_manager.SaveConfigToFile(saCacheFilename)

        ' x is reused as a flag, 1 when maximized. It overwrites the value just read by
        ' GetApplicationBound.
        x = 0
        If (Me.WindowState = FormWindowState.Maximized) Then
            x = 1
        End If
        ' Splitter position is stored as a ratio of the split container's height. For example, a
        ' distance of 300 in a height of 600 gives 0.5.
        splitRatio = CDbl(CType(m_FormBarListElements.SplitContainer1.SplitterDistance / m_FormBarListElements.SplitContainer1.Height, System.Double))
        ' When maximized, RestoreBounds is stored, so the next start gets back the normal-size
        ' rectangle along with the maximized flag.
        If (x = 1) Then
            m_preference.SetApplicationBound(x, RestoreBounds.Left, RestoreBounds.Top, RestoreBounds.Right - RestoreBounds.Left, RestoreBounds.Bottom - RestoreBounds.Top, splitRatio)
        Else
            m_preference.SetApplicationBound(x, Left, Top, Right - Left, Bottom - Top, splitRatio)

        End If

        m_preference.Save()

        ' The preference and utility objects are disposed and set to Nothing here; no later
        ' handler may use them.
        m_preference.Dispose()
        m_preference = Nothing
        m_apputil.Dispose()
        m_apputil = Nothing
    End Sub
    Private Sub FormApp_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If m_initialise Then
            Exit Sub
        End If
    End Sub

    Private Sub FormApp_Move(sender As Object, e As EventArgs) Handles Me.Move
        On Error Resume Next
        If m_initialise Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Shows the copy cursor as soon as one dropped file has an accepted extension: LMC in mobile
    ''' mode, XSC or LWC otherwise. Page files do not enable the drop.
    ''' </summary>
    Private Sub FormApp_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver
        Dim s() As String
        Dim o As Object
        s = e.Data.GetData(DataFormats.FileDrop)
        If s Is Nothing Then Exit Sub
        For o = 0 To s.Length - 1
            Dim iDot As Integer
            iDot = InStrRev(s(o), ".")
            Dim ext As String
            ext = Mid(s(o), iDot + 1, Len(s(o)) - iDot)
            If ext Is Nothing Then Continue For
            ext = UCase(ext)
            If CoreCtx.IsMobile Then
                If ext = "LMC" Then
                    e.Effect = DragDropEffects.Copy
                    Exit For
                End If
            Else
                If (ext = "XSC" Or ext = "LWC") Then
                    e.Effect = DragDropEffects.Copy
                    Exit For
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Routes the dropped list by mode. Only the first file is opened, and the backstage view is
    ''' hidden when a document ended up open.
    ''' </summary>
    Private Sub FormApp_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        Dim s() As String
        s = e.Data.GetData(DataFormats.FileDrop)

        If CoreCtx.IsMobile Then
            OpenDocumentsMobile(s)
        Else
            OpenDocuments(s)
        End If
        If Not (FormDocument Is Nothing) Then
            ribFormApp.BackstageViewVisible = False
        End If


    End Sub
    ''' <summary>
    ''' Creates the folder and then checks that it is writable by opening a probe file "~a0a0.tmp"
    ''' with an exclusive lock and deleting it again. The path must end with a separator, because
    ''' the file name is appended to it directly.
    ''' </summary>
    Public Function VerifyTempDir(path As String) As Boolean
        Dim di As DirectoryInfo
        di = New DirectoryInfo(path)
        If Not (di.Exists) Then
            Try
                di.Create()
            Catch
                Return False
            End Try
            Dim nf As Integer
            nf = FreeFile()
            Try
                FileOpen(nf, path & "~a0a0.tmp", OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                FileClose(nf)
            Catch
                Return False
            End Try
            Dim fi As FileInfo
            fi = New FileInfo(path & "~a0a0.tmp")
            If fi.Exists Then
                fi.Delete()
                Return True
            End If
        End If
        Return False
    End Function

    Public Sub AddParent_Click(sender As Object, e As EventArgs)
        ' sender is late-bound; its Tag must hold the CLMObject that becomes the parent.
        Dim actobj As CLMObject = sender.Tag
        AddSelectionToParent(actobj)
    End Sub
    Public Sub AddSelectionToParent(parent As CLMObject)
        If Not (FormDocument Is Nothing) Then
            ' The document moves the selection first, then the object tree mirrors the same move,
            ' so both stay in step. Without an open document, nothing happens.
            FormDocument.InsertObjectsInParent(parent.objectname)
            m_FormBarListElements.UcObjectTree1.MoveSelectedObjectsToParent(parent.objectname)
        End If

    End Sub
    Public Sub SimulateClick()
        ' Builds a single synthesized mouse input and hands it to SendInput with a count of one.
        Dim mouseinput As New usMouseInput(0, 2)
        Dim iinput As New usSendInputInfo_MouseEvent(mouseinput)
        Dim inputarray() As usSendInputInfo_MouseEvent = {iinput}
        SendInput(1, inputarray(0), 28)

    End Sub

    'Delete Pag and folders at the root og the temp path
    Public Function FlushTempPageFiles(path As String) As Long
        ' Recursive: .pag files, matched case-insensitively, are deleted in this folder and in
        ' every subfolder. The folders themselves are kept.
        Dim di As DirectoryInfo
        di = New DirectoryInfo(path)
        Dim f As FileInfo
        For Each f In di.GetFiles
            If f.Extension.ToUpper = ".PAG" Then
                f.Delete()
            End If
        Next

        Dim d As DirectoryInfo
        For Each d In di.GetDirectories
            FlushTempPageFiles(d.FullName)
        Next
    End Function
#End Region

    Protected Overloads Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Only the cursor message is intercepted, and only while the color picker is open. The two
        ' LParam values below replace default handling; every other case falls through to the base
        ' procedure.
        If m.Msg = WM_SETCURSOR Then
            If ColorPickerState.Open Then
                Dim mouseHitTest As Integer
                mouseHitTest = m.LParam.ToInt32()
                Select Case mouseHitTest
                    Case &H200FFFE
                        ' Shows the pipette cursor and returns without calling the base procedure,
                        ' so the default cursor is not set on top of it.
                        KernelCtx.BidonKernel.SetPipetteCursor()
                        Exit Sub
                    Case &H201FFFE
                        Dim mppos As Drawing.Point
                        mppos = Cursor.Position
                        ' Samples the screen pixel under the cursor. GetPixel returns red in the
                        ' low byte, so &H00336699 gives R 153, G 102, B 51, and that color is
                        ' passed to the picker dialog.
                        Dim hdcScreen As Integer = GetDC(0)
                        Dim pixel As Integer = GetPixel(hdcScreen, mppos.X, mppos.Y)
                        ReleaseDC(0, hdcScreen)
                        ColorPickerState.ColorPickerDlg.SetColor(Color.FromArgb(pixel And &HFF,
                                                                                          (pixel And &HFF00) / &H100,
                                                                                          (pixel And &HFF0000) / &H100 / &H100))
                        Exit Sub
                End Select
            End If
            MyBase.WndProc(m)
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Private Sub MagickContextMenuHandler(pm As Crownwood.Magic.Menus.PopupMenu, cea As CancelEventArgs)
        cea.Cancel = True
    End Sub
    ''' <summary>
    ''' The listed shortcuts return True even when their target is disabled (for example Ctrl+S
    ''' while saving is off), so they are consumed anyway. All other keys return False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        Select Case keyData
            Case Keys.Control Or Keys.N
                ribFileNewProject_Click(Nothing, Nothing)
                Return True
            Case Keys.Control Or Keys.O
                BackstageView1.Visible = True
                Return True
            Case Keys.Control Or Keys.S
                If ribFileSave2.Enabled Then
                    ribFileSave_Click(Nothing, Nothing)
                End If
                Return True
            Case Keys.Control Or Keys.P
                If ribFilePrint2.Enabled Then
                    ribFilePrint_Click(Nothing, Nothing)
                End If
                Return True
            Case Keys.Control Or Keys.H
                ribHomeGridVisible.Pressed = Not (ribHomeGridVisible.Pressed)
                Return True
            Case Keys.Control Or Keys.G
                ribHomeGridActive.Pressed = Not (ribHomeGridActive.Pressed)
                Return True
            Case Keys.F1
                ShowHelp()
                Return True
            Case Keys.F5
                If ribSelectRefresh.Enabled Then
                    ribSelectRefresh_Click(Nothing, Nothing)
                End If
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' On message 274 with wParam 61472, WindowState is remembered. The next message 274 with
    ''' wParam 61728 after a restore made here is swallowed once, and the flag is reset.
    ''' </summary>
    Private Sub MainWinSC_CallBackProc(ByRef m As System.Windows.Forms.Message) Handles MainWinSC.CallBackProc
        If m.Msg = 274 Then
            If m.WParam = New IntPtr(61472) Then
                oldstate = WindowState
            End If
            If m.WParam = New IntPtr(61728) AndAlso statechanded Then
                statechanded = False
                Exit Sub
            End If
        End If
        ' Message 28 with wParam 1 while minimized puts back the remembered WindowState and sets
        ' statechanded, so the following message is skipped as above.
        If m.Msg = 28 AndAlso (m.WParam = New IntPtr(1) And WindowState = FormWindowState.Minimized) Then
            WindowState = oldstate
            statechanded = True
            Exit Sub
        End If
        ' Another process sends a file path through WM_COPYDATA. cbData is a byte count, so
        ' dividing it by the system char size gives the string length, for example 40 bytes / 2 =
        ' 20 characters.
        If m.Msg = WM_COPYDATA Then
            Dim cds As CopyData
            Dim filename As String = ""
            cds = CType(m.GetLParam(GetType(CopyData)), CopyData)
            filename = Marshal.PtrToStringAuto(cds.lpData, CInt(cds.cbData / Marshal.SystemDefaultCharSize))
            OpenDocument(filename, OpenDocumentOption.None)
            If FormDocument IsNot Nothing Then
                ribFormApp.BackstageViewVisible = False
            End If
            ' Bringing the window to the front is optional: the user32 calls are missing off Windows.
            Try
                ShowWindow(Me.Handle.ToInt32, 5)
                SetForegroundWindow(Me.Handle.ToInt32)
            Catch ex As Exception
            End Try
        End If
        ' Every message not returned early above still reaches the default window procedure.
        MainWinSC.CallDefWndProc(m)
    End Sub

    ''' <summary>
    ''' Completion handler for an asynchronous web request. It reads at most 512 characters in a
    ''' single Read, which may return fewer, and appends them to webResp. It then closes the
    ''' response and aborts and clears myRequest.
    ''' </summary>
    Private Sub CallBack(ar As IAsyncResult)
        If ar.IsCompleted Then
            Dim response As HttpWebResponse = CType(CType(ar.AsyncState, HttpWebRequest).EndGetResponse(ar), HttpWebResponse)
            Dim buffer(512) As Char
            Dim count As Integer
            Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                count = reader.Read(buffer, 0, 512)
            End Using
            response.Close()
            If myRequest IsNot Nothing Then
                myRequest.Abort()
            End If
            myRequest = Nothing
            Dim i As Integer
            ' Appends only the count characters actually read; the rest of the 513-element buffer
            ' is ignored.
            For i = 0 To count - 1
                webResp &= buffer(i)
            Next
        End If
    End Sub

End Class
