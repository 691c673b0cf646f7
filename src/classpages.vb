' Builds an in-memory index of the page files (`*.pag`) found under a root folder and its
' subfolders, grouped by folder. `LoadPagesList` walks the tree through `ProcessDirectory` and
' `ProcessFiles`, reusing existing `FolderInfo` and `PageInfo` objects matched by path. It adds
' newly found entries and drops those no longer on disk. Each page's logical name and thumbnail
' path are filled in later by tasks queued on the shared `KeyedTaskManager`, keyed by file path.
' Those fields may therefore still be empty right after a load returns.
Imports System.IO
Imports System.Threading.Tasks
Imports LMUtilRes11.mod_FormatHelpers
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorKernelRes11.ClassProject
Imports LMWebCreatorKernelRes11.VBHelpers
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Threading

<System.CLSCompliant(False)> _
Public Class ClassPages


    Public Class FolderInfo
        Public m_name As String
        Public m_path As String
        ''' <summary>
        ''' Builds a fresh array from the dictionary on every read, so callers get a snapshot that
        ''' later reloads do not change.
        ''' </summary>
        Public ReadOnly Property m_pages As PageInfo()
            Get
                Return m_pagesByPath.Values.ToArray()
            End Get
        End Property
        ''' <summary>
        ''' Keyed by the page's full file path, compared case-insensitively; `ProcessFiles` adds and
        ''' removes entries here.
        ''' </summary>
        Public m_pagesByPath As New Dictionary(Of String, PageInfo)(StringComparer.OrdinalIgnoreCase)
    End Class

    Public Class PageInfo
        Public m_name As String
        Public m_physiquename As String
        Public m_logicalname As String
        Public Property LastWriteTime As DateTime? = Nothing
        Public m_thumbnail As String


        ''' <summary>
        ''' Produces a 250x250 preview, or returns Nothing when the thumbnail file is absent or the
        ''' bitmap is not active. A 250x250 source is returned with a black border drawn on it. Any
        ''' other size is best-fitted onto a new transparent 250x250 canvas.
        ''' </summary>
        Public Function CreateThumbnail() As LMUtilRes11.CBmp
            Dim w, h, x, y As Integer
            If File.Exists(Me.m_thumbnail) Then
                Dim bmp As New LMUtilRes11.CBmp(Me.m_thumbnail)
                If bmp IsNot Nothing Then
                    If bmp.Active Then
                        If bmp.Width = 250 And bmp.Height = 250 Then
                            Dim g As Graphics = bmp.GetGraphics
                            ' A rectangle from 0,0 with size 249 covers pixels 0 through 249, so
                            ' the border sits exactly on the outer edge.
                            g.DrawRectangle(Pens.Black, 0, 0, 249, 249)
                            g.Dispose()
                            Return bmp
                        Else
                            Dim hlp As New LMWebCreatorKernelRes11.VBHelpers
                            hlp.GetBestFitRect(bmp.Width, bmp.Height, 250, 250, x, y, w, h)
                            Dim bb As New LMUtilRes11.CBmp(250, 250, PixelFormat.Format32bppArgb)
                            Dim g As Graphics = bb.GetGraphics
                            bmp.Draw(g, x, y, w, h)
                            g.DrawRectangle(Pens.Black, 0, 0, 249, 249)
                            bmp = Nothing
                            g.Dispose()
                            g = Nothing
                            Return bb
                        End If
                    End If
                End If
            End If
            Return Nothing
        End Function
    End Class


    Public m_folders_files As New List(Of FolderInfo)

    Private ReadOnly m_taskMgr As KeyedTaskManager

    Public Sub New(taskMgr As KeyedTaskManager)
        m_taskMgr = taskMgr
    End Sub


    ''' <summary>
    ''' Starts with the file name as logical name and no thumbnail; the real logical name and
    ''' thumbnail arrive when the queued `Fill` task runs.
    ''' </summary>
    Public Function CreatePageInfo([file] As String) As PageInfo
        Dim fi As New FileInfo([file])
        Dim pi As New PageInfo
        pi.m_physiquename = [file]
        pi.m_logicalname = fi.Name
        pi.m_name = fi.Name
        UpdatePageList(pi, fi)
        Return pi
    End Function

    Private Function UpdatePageList(page As PageInfo, [file] As FileInfo) As Boolean
        ' The file path is the task key, so every refresh of one page is queued under the same
        ' key.
        m_taskMgr.Enqueue([file].ToString(),
        Function(ct As CancellationToken) Fill(page, [file], ct))
    End Function


    ' PageInfo par chemin physique (Dictionary OrdinalIgnoreCase)
    Private Shared Function TryGetPageByPhysicalName(pagesByPath As Dictionary(Of String, PageInfo),
                                                    physicalName As String) As PageInfo
        If pagesByPath Is Nothing OrElse pagesByPath.Count = 0 Then Return Nothing
        Dim pi As PageInfo = Nothing
        ' NB: comparaison insensible à la casse sous Windows/NTFS -> "OrdinalIgnoreCase"
        ' et le path est déjà au bon format (FullName)
        If pagesByPath.TryGetValue(GetFileKey(physicalName), pi) Then Return pi
        Return Nothing
    End Function

    ''' <summary>
    ''' If the folder cannot be listed, the method returns before the removal pass, so the pages
    ''' already known for that folder are kept.
    ''' </summary>
    Private Sub ProcessFiles(folder As FolderInfo)
        Dim dirFiles As String()
        Try
            ' Un seul passage filesystem :
            dirFiles = Directory.GetFiles(folder.m_path, "*.pag")
        Catch
            Return
        End Try

        ' Marqueur "présents sur disque" (clé = chemin physique normalisé)
        Dim present = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        For Each f In dirFiles
            ' The same key is used for the presence set and the dictionary, so the removal pass
            ' below matches the entries just seen.
            Dim physicalKey = GetFileKey(f)
            present.Add(physicalKey)

            ' Existe-t-il déjà dans le dico de la vue ?
            Dim pi = TryGetPageByPhysicalName(folder.m_pagesByPath, f)

            If pi Is Nothing Then
                ' Nouvelle page : à créer et à indexer
                pi = CreatePageInfo(f)
                folder.m_pagesByPath(physicalKey) = pi
            Else
                ' Déjà connue : pourra être rafraîchie par tâche async
                UpdatePageList(pi, New FileInfo(f))
            End If
        Next

        ' Supprimer celles disparues du disque
        Dim toRemove = New List(Of String)
        For Each kvp In folder.m_pagesByPath
            If Not present.Contains(kvp.Key) Then
                toRemove.Add(kvp.Key)
            End If
        Next
        For Each k In toRemove
            folder.m_pagesByPath.Remove(k)
        Next
    End Sub


    ' Garder le dico des dossiers en référence (clé = chemin normalisé)
    Private Shared Function GetFolderKey(folderPath As String) As String
        ' Trailing separators are removed so "C:\site\" and "C:\site" map to one key; null or
        ' empty input gives "".
        Return If(String.IsNullOrEmpty(folderPath), "", folderPath.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar))
    End Function

    Private Shared Function GetFileKey(path As String) As String
        ' The path is used unchanged; it matches because lookups receive paths exactly as
        ' `Directory.GetFiles` returned them.
        Return path
    End Function

    Private Sub ProcessDirectory(targetDirectory As String,
                                 foldersByPath As Dictionary(Of String, FolderInfo),
                                 presentFolders As HashSet(Of String))

        Dim di = New DirectoryInfo(targetDirectory)
        Dim folderKey = GetFolderKey(di.FullName)
        ' Marking happens before the listing, so a folder whose subfolders cannot be read is still
        ' counted as present.
        presentFolders.Add(folderKey)

        Dim v As FolderInfo = Nothing
        If Not foldersByPath.TryGetValue(folderKey, v) Then
            v = New FolderInfo With {
                .m_path = di.FullName,
                .m_name = di.Name
            }
            foldersByPath(folderKey) = v
            Me.m_folders_files.Add(v)
        Else
            ' MàJ des champs
            v.m_path = di.FullName
            v.m_name = di.Name
        End If

        ' MàJ des pages sous CE dossier
        ProcessFiles(v)

        ' Descendre récursivement
        Dim subdirs As String()
        Try
            subdirs = Directory.GetDirectories(targetDirectory)
        Catch
            ' On failure the subtree is not visited, so its folders are not marked present and
            ' step 3 of `LoadPagesList` removes them.
            Return
        End Try

        ' Sorting makes the order of newly appended folders stable between runs.
        For Each [sub] In subdirs.OrderBy(Function(x) x)
            ProcessDirectory([sub], foldersByPath, presentFolders)
        Next
    End Sub

    Public Sub LoadPagesList(path As String)

        ' 1) Indexer les nœuds existants (par chemin)
        Dim foldersByPath As New Dictionary(Of String, FolderInfo)(StringComparer.OrdinalIgnoreCase)
        For Each f In Me.m_folders_files
            Dim k = GetFolderKey(f.m_path)
            If Not foldersByPath.ContainsKey(k) Then foldersByPath.Add(k, f)
        Next

        ' 2) Parcours disque -> MàJ + marquage des présents
        Dim present As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' Only the root passed here is walked; folders already indexed from another root are not
        ' marked present and are dropped below.
        ProcessDirectory(path, foldersByPath, present)

        ' 3) Nettoyage des dossiers disparus (sans toucher aux autres)
        For i As Integer = Me.m_folders_files.Count - 1 To 0 Step -1
            Dim f = Me.m_folders_files(i)
            Dim k = GetFolderKey(f.m_path)
            If f.m_pagesByPath Is Nothing OrElse f.m_pagesByPath.Count = 0 OrElse Not present.Contains(k) Then
                Me.m_folders_files.RemoveAt(i)
            End If
        Next

        ' 4) Tri
        Me.m_folders_files = Me.m_folders_files.OrderBy(Function(f) f.m_path, StringComparer.OrdinalIgnoreCase).ToList
    End Sub


    Private Async Function Fill(pi As PageInfo, fi As FileInfo, ct As CancellationToken) As Task
        ' When a write time is recorded and the file is not newer, nothing is re-read.
        If pi.LastWriteTime IsNot Nothing Then
            If fi.LastWriteTime > pi.LastWriteTime Then
            Else
                Return
            End If
        End If

        pi.m_logicalname = Await GetLogicalPageName(pi.m_physiquename)
        pi.m_thumbnail = "" ' no thumbnail

        ' For "Home.pag" this tries "~tn_Home.png" in the same folder, then "~tn_Home.gif"; if
        ' neither exists the thumbnail stays empty.
        Dim thumbname = fi.DirectoryName & "\" & "~tn_" & fi.Name.Replace(".pag", ".png")
        If File.Exists(thumbname) Then
            pi.m_thumbnail = thumbname
            Return
        End If
        thumbname = fi.DirectoryName & "\" & "~tn_" & fi.Name.Replace(".pag", ".gif")
        If File.Exists(thumbname) Then
            pi.m_thumbnail = thumbname
            Return
        End If
    End Function

    ''' <summary>
    ''' Returns the line after the first exact "PAGE {" line, with "TT:" removed. For example,
    ''' "TT:Welcome" gives "Welcome". "NULL" and a missing marker both give "".
    ''' </summary>
    Private Async Function GetLogicalPageName(filename As String) As Task(Of String)
        Dim sr As New StreamReader(filename, System.Text.Encoding.UTF8)
        Dim name As String = ""
        Dim x As String
        Try
            Dim lb As String = Await sr.ReadLineAsync()
            While lb IsNot Nothing
                If lb = "PAGE {" Then
                    x = Await sr.ReadLineAsync()
                    name = If(x, "").Replace("TT:", "")
                    If name = "NULL" Then name = ""
                    Exit While
                End If
                lb = Await sr.ReadLineAsync
            End While
        Finally
            ' Closing in `Finally` releases the file even when reading fails.
            sr.Close()
        End Try
        Return name
    End Function

End Class
