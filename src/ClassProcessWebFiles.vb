''' <summary>
''' Builds the list of files the site uses (m_cfiles), compares it with the files on disk, deletes
''' the unused ones and removes empty folders. Paths in the list are relative to the web root.
''' </summary>
Public Class ClassProcessWebFiles
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Public m_mustexit As Boolean

    Public m_cfiles As Collection = New Collection

    Public m_countautodeletefiles As Integer = 0
    Public m_countautodeletefolders As Integer = 0

    Public Event FileUseAddToListEvent()
    Public Event DeleteFileAddToListEvent()

    Public Event DiskFileFoundedEvent(ByVal file As String)
    Public Event DiskFileComparedEvent(ByVal file As String)
    Public Event DeleteFileEvent(ByVal file As String)

    Public Sub New(ByVal kernel As LMHypKernelWrp11.CLMKernel)
        '----
        m_mustexit = False
        m_kernel = kernel
    End Sub


    ''' <summary>
    ''' Ajouter un fichier utilisé à la fin de la liste
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <remarks></remarks>
    Private Sub AddFileUse(ByVal filename As String)
        ' Ajouter à la liste
        RaiseEvent FileUseAddToListEvent()
        ' There is no duplicate check here, so callers that may find the same file twice test
        ' IfFileExistInCollection first.
        m_cfiles.Add(filename)
    End Sub

    Private Function IfFileExistInCollection(ByVal filequest As String) As Boolean
        '----
        For Each file As String In m_cfiles
            ' Matching ignores letter case, as Windows paths do, but a file is found only if every
            ' caller built its path with FileToRelativePath from the web root.
            If String.Equals(file, filequest, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub AddXMLFromBlogFile(ByRef dir As IO.DirectoryInfo)
        '----
        For Each filepath As String In m_cfiles
            If m_mustexit Then
                Exit Sub
            End If

            ' Vérifier si c'est un fichier blog
            Dim minfo As IO.FileInfo = New System.IO.FileInfo(filepath)
            If minfo.Extension.ToLower = ".blog" Then
                ' Préciser le masque de recherche pour trouver un fichier xml
                Dim maskxml As String = Mid(minfo.Name, 1, minfo.Name.Length - (minfo.Extension).Length) & "*.xml"
                ' Préciser le répertoire à lire
                Dim tblf() As IO.FileInfo
                tblf = dir.GetFiles(maskxml)

                ' Lister toutes les fichiers xml trouvés
                Dim finfo As IO.FileInfo
                For Each finfo In tblf
                    If m_mustexit Then
                        Exit Sub
                    End If

                    ' Nom relatif
                    Dim strfilerelative As String = LMWebCreatorCommon.PathUtilities.FileToRelativePath(dir.FullName, finfo.FullName)
                    ' Ajouter un fichier xml à la liste
                    AddFileUse(strfilerelative)
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Récupérer la liste de fichiers parser et en plus ajouter les fichiers rss
    ''' </summary>
    ''' <param name="dir"></param>
    ''' <remarks></remarks>
    Public Sub AddRSSFilesAddParse(ByRef dir As IO.DirectoryInfo)
        '----
        ' Préciser le répertoire à lire
        Dim tblf() As IO.FileInfo
        ' Only feeds directly in dir are found, because sub-folders are not searched.
        tblf = dir.GetFiles("*_rss.xml")

        ' Lister toutes les fichiers trouvés
        Dim finfo As IO.FileInfo
        For Each finfo In tblf
            If m_mustexit Then
                Exit Sub
            End If

            ' Nom relatif
            Dim strfilerelative As String = LMWebCreatorCommon.PathUtilities.FileToRelativePath(dir.FullName, finfo.FullName)
            ' Ajouter un fichier xml à la liste
            AddFileUse(strfilerelative)
            ' Parser le fichier
            ParseRSSToLocateFiles(finfo.FullName)
        Next
    End Sub

    Private Function IsFileToParse(ByVal extention As String) As Boolean
        '----
        Select Case extention.ToLower
            ' Same list as IsFileToSkip, so every file type parsed for references is also kept out
            ' of the deletion list.
            Case ".htm", ".html", ".asp", ".php", ".css"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Function IsFileToSkip(ByVal extention As String) As Boolean
        '----
        Select Case extention.ToLower
            Case ".htm", ".html", ".asp", ".php", ".css"
                'added .css 04/07/2019
                Return True
            Case Else
                Return False
        End Select
    End Function

    'on the web there is the css, js, xml and the html file when the rss is enable it add more files
    'like images gif, jpg, png, apng, etc... audio mp3 and movie swf to be parse and find them and load them to be publish
    'allso for the tabulations in menu system

    'when the css file is viewed, you will find url (...xx.something) need to get all these 
    'files and publish them allso, they can be in deep of directories
    Private Sub ParseRSSToLocateFiles(ByVal file As String)
        '----
        Dim nfile As Integer = FreeFile()
        Try
            Dim info As IO.FileInfo = New IO.FileInfo(file)

            '----
            FileOpen(nfile, file, OpenMode.Binary, OpenAccess.Read, OpenShare.LockWrite)

            '----
            While (Not EOF(nfile))
                If m_mustexit Then
                    Exit Sub
                End If

                '----
                Dim myline As String = InputString(nfile, info.Length)

                '----
                Dim idx As Integer = 1
                While (True)
                    '----
                    Try
                        ' Pourtant, c'est comme ça que fonctionne InStr : il utilise avec l'option Binary : l'index incrémente donc de 1 à 1 et ceci n'a rien à voir avec la taille du Unicode.
                        idx = InStr(idx, myline, "http", CompareMethod.Binary)
                        If idx <= 0 Then Exit While
                    Catch ex As Exception
                        MsgBox("Mid1 " & ex.Message)
                    End Try



                    ' Chercher la fin du nom du fichier
                    Dim i As Integer

                    For i = idx To myline.Length
                        ' Récupérer le caractère actuellement traité
                        Dim letter As Char = Mid(myline, i, 1)

                        ' Si trouvé un / alors
                        If (letter = "/") Then
                            idx = i
                        End If

                        ' Si trouvé un ] alors copier le nom du fichier
                        If (letter = "]") Then
                            Exit For
                        End If
                    Next

                    i = i - 1
                    ' Nothing is taken when the URL ends with "/" right before "]".
                    If i - idx > 0 Then
                        ' The "./" prefix makes the name resolve in the feed's own folder.
                        Dim strfinalnamerss As String = ("./" & Mid(myline, idx + 1, i - idx))

                        ' Récupérer le nom complet du fichier
                        Try
                            strfinalnamerss = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(info.DirectoryName & "\", strfinalnamerss.Replace("/", "\"))
                            ' Vérifier si le fichier existe pour ne pas avoir d'erreur en sauvant ou en publiant
                            If IO.File.Exists(strfinalnamerss) Then
                                '----
                                strfinalnamerss = LMWebCreatorCommon.PathUtilities.FileToRelativePath(m_kernel.WebPath, strfinalnamerss)
                                ' Vérifier si ce n'est pas déjà dans la liste avant d'ajouter le fichier spécialement pour ces fichiers récupéré par le rss
                                If Not IfFileExistInCollection(strfinalnamerss) Then
                                    ' Ajouter le fichier même s'il n'est pas dans la liste à la liste
                                    AddFileUse(strfinalnamerss)
                                End If
                            End If
                        Catch ex As Exception
                            MsgBox("InStrRev et Mid " & ex.Message)
                        End Try
                    End If

                    idx = i + 1
                End While
            End While

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            FileClose(nfile)
        End Try
    End Sub


    ''' <summary>
    ''' Trouver les fichiers utilisés par la page actuellement sélectionné
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ParseFileToLocateFiles(ByVal file As String)
        '----
        Dim nfile As Integer = FreeFile()
        Try
            Dim info As IO.FileInfo = New IO.FileInfo(file)

            '----
            FileOpen(nfile, file, OpenMode.Binary, OpenAccess.Read, OpenShare.LockWrite)
            '----
            While (Not EOF(nfile))
                If m_mustexit Then
                    Exit Sub
                End If

                '----
                Dim myline As String = InputString(nfile, info.Length)

                ' Correction pour menu.js
                If InStr(1, file.ToLower, "menu") > 0 And info.Extension = ".js" Then
                    ' Rewrites a menu script reference such as projectroot+"/img/a.gif" into
                    ' "./img/a.gif", so the "./" search below finds it.
                    myline = Replace(myline, "projectroot+""", """.", , , CompareMethod.Binary)
                End If

                '----
                Dim idx As Integer = 1
                Dim i As Integer

                '----
                While (True)
                    '----
                    Try
                        idx = InStr(idx, myline, "./", CompareMethod.Binary)
                        If idx <= 0 Then Exit While
                    Catch ex As Exception
                        MsgBox("Mid1 " & ex.Message)
                    End Try

                    '----
                    Dim letter As Char = Mid(myline, idx - 1, 1)
                    ' A "./" preceded by a dot is the tail of "../", so the start moves back one
                    ' character to keep the parent step.
                    If (letter = ".") Then idx = idx - 1

                    Dim maxlength As Object = myline.Length - idx

                    ' Chercher la fin du nom du fichier
                    Try
                        ' Offsets start at 2 to step over the "./" itself, and the loop leaves i
                        ' as the terminator's offset from idx. Example: for src="./img/a.gif" the
                        ' closing quote is at offset 11, and Mid(myline, idx, 11) gives
                        ' "./img/a.gif".
                        For i = 2 To maxlength
                            ' Récupérer le caractère actuellement traité
                            letter = Mid(myline, idx + i, 1)
                            '----
                            If letter = "\" Or letter = ")" Or letter = "]" Or letter = """" Or letter = "'" Or letter = " " Or letter = "<" Then
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox("Mid2 " & ex.Message)
                    End Try

                    '----
                    If (i >= maxlength) Then
                        FileClose(nfile)
                        Exit Sub
                    End If


                    ' Récupérer le nom du fichier
                    Dim strfinalname As String = Mid(myline, idx, i)

                    ' Traiter les problemes pour menu.js
                    'Si c'est le dossier courant (./) on skip
                    If strfinalname <> "./" And strfinalname <> "../" Then

                        Try
                            Dim pos As Integer = InStrRev(strfinalname, ".")
                            '----
                            If pos > 0 Then
                                Dim strext As String = Mid(strfinalname, pos)
                                'On traite pas les *.htm, *.html, etc... we treat all by extention.
                                'par les extentions. And rejet all http://adress and folder file named like blabla.htm.folder contents
                                'ajout skip les extensions (css, html, htm, asp,php, etc...)
                                If Not IsFileToSkip(strext) Then
                                    'Got to web path and check if file exist
                                    '----
                                    strfinalname = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(info.DirectoryName & "\", strfinalname.Replace("/", "\"))
                                    '----
                                    If IO.File.Exists(strfinalname) Then
                                        '----
                                        strfinalname = LMWebCreatorCommon.PathUtilities.FileToRelativePath(m_kernel.WebPath, strfinalname)
                                        ' Vérifier si ce n'est pas déjà dans la liste avant d'ajouter le fichier
                                        If Not IfFileExistInCollection(strfinalname) Then
                                            ' Ajouter le fichier même s'il n'est pas dans la liste à la liste
                                            AddFileUse(strfinalname)
                                        End If
                                    Else
                                        '----
                                        Dim pos2 As Integer = 1
                                        ' Only tried when the reference is not itself a file. The
                                        ' delimiters above do not stop at "?" or "&", so a player
                                        ' reference keeps its query. Example:
                                        ' "./lmplayer.swf?file=song.mp3&autostart=true" yields
                                        ' "song.mp3". 18 is the length of "lmplayer.swf?file=".
                                        pos2 = InStr(pos2, strfinalname, "lmplayer.swf?file=", CompareMethod.Binary)

                                        ' Cette fonction permet de récupérer l'extension et du coup peut être nulle si rien trouvé.
                                        '----
                                        If pos2 > 0 Then
                                            '----
                                            strfinalname = Mid(strfinalname, pos2 + 18, strfinalname.Length)

                                            'pos trouver it's for "&" to get the file name.
                                            pos2 = InStr(1, strfinalname, "&", CompareMethod.Binary)

                                            If pos2 > 0 Then strfinalname = Mid(strfinalname, 1, pos2 - 1)
                                            '----

                                            ' Récupérer le nom complet du fichier
                                            strfinalname = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(info.DirectoryName & "\", ".\" & strfinalname)
                                            ' Vérifier si le fichier existe pour ne pas avoir d'erreur en sauvant ou en publiant
                                            If IO.File.Exists(strfinalname) Then
                                                '----
                                                strfinalname = LMWebCreatorCommon.PathUtilities.FileToRelativePath(m_kernel.WebPath, strfinalname)
                                                ' Vérifier si ce n'est pas déjà dans la liste avant d'ajouter le fichier
                                                If Not IfFileExistInCollection(strfinalname) Then
                                                    ' Ajouter le fichier même s'il n'est pas dans la liste à la liste
                                                    AddFileUse(strfinalname)
                                                End If
                                            End If
                                        End If
                                    End If 'extention
                                End If
                            End If

                        Catch ex As Exception
                            MsgBox("InStrRev et Mid " & ex.Message)
                        End Try
                    End If

                    '----
                    idx = idx + i
                End While
            End While

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            FileClose(nfile)
        End Try
    End Sub

    ''' <summary>
    ''' Recursive walk of the web folder. Every page and style sheet found is added to the list and
    ''' parsed for references.
    ''' </summary>
    Private Sub MountListUseFiles(ByVal startdir As System.IO.DirectoryInfo)
        '----
        If startdir.Exists = True Then
            '----
            Dim tblf() As System.IO.FileInfo
            Dim finfo As System.IO.FileInfo
            tblf = startdir.GetFiles
            '----
            For Each finfo In tblf
                If m_mustexit Then
                    Exit Sub
                End If
                '----
                RaiseEvent DiskFileFoundedEvent(finfo.Name)
                '----Ne traiter que les fichiers html
                If IsFileToParse(finfo.Extension) Then
                    MountListUseFilesFromFile(finfo.FullName)
                End If
            Next finfo
            '----
            Dim tbld() As System.IO.DirectoryInfo
            Dim dinfo As System.IO.DirectoryInfo
            tbld = startdir.GetDirectories()
            '----
            For Each dinfo In tbld
                MountListUseFiles(dinfo)
            Next
        End If
    End Sub

    Public Sub MountListUseFilesByExtention(ByVal startdir As IO.DirectoryInfo, ByVal ext As String)
        '----
        For Each strfile As String In m_cfiles
            If m_mustexit Then
                Exit Sub
            End If
            'Si extension 
            If strfile.ToLower.EndsWith(ext) Then
                '----
                Dim strfinalname As String = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(m_kernel.WebPath, strfile.Replace("/", "\"))
                '----
                ParseFileToLocateFiles(strfinalname)
            End If
        Next
    End Sub

    Public Sub MountListUseFilesFromFile(ByVal FullName As String)
        '----
        Dim strfile As String = LMWebCreatorCommon.PathUtilities.FileToRelativePath(m_kernel.WebPath, FullName)
        AddFileUse(strfile)
        ParseFileToLocateFiles(FullName)
    End Sub

    ''' <summary>
    ''' Anything not in m_cfiles is treated as unused, so this must follow a completed MountList. A
    ''' cancelled MountList leaves the list partial.
    ''' </summary>
    Public Sub CompareListUseFiles(ByRef cfilestodelete As Collection)
        ' Récupérer un objet de type DirectoryInfo correspondant au répertoire à examiner
        Dim startdir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(m_kernel.WebPath)
        ' Scanner récursivement le répertoire
        CompareListUseFiles2(m_kernel.WebPath, cfilestodelete, m_cfiles, startdir)

        If m_mustexit Then
            Exit Sub
        End If
    End Sub

    Public Sub CompareListUseFiles2(ByVal webpath As String, ByRef cfilestodelete As Collection, ByRef cfiles As Collection, ByVal startdir As System.IO.DirectoryInfo)
        If startdir.Exists = True Then
            Dim tblf() As System.IO.FileInfo
            Dim finfo As System.IO.FileInfo
            tblf = startdir.GetFiles
            For Each finfo In tblf
                If m_mustexit Then
                    Exit Sub
                End If

                RaiseEvent DiskFileComparedEvent(finfo.Name)

                '----Skip les fichiers html, etc.. seulement
                '----
                If Not IsFileToSkip(finfo.Extension) Then

                    ' Vérifier si le fichier est dans la liste
                    Dim strFileName As String = LMWebCreatorCommon.PathUtilities.FileToRelativePath(webpath, finfo.FullName)

                    ' Ajouter le nom du fichier à la liste
                    If (Not IfFileExistInCollection(strFileName)) Then
                        RaiseEvent DeleteFileAddToListEvent()
                        ' The key is the relative name, which lets CleanFilesThatAreNotReferenced
                        ' remove the entry by name. Each disk file is visited once, so keys do not
                        ' repeat within one pass, but the collection passed in must not already
                        ' hold them.
                        cfilestodelete.Add(strFileName, strFileName)
                    End If

                End If
            Next

            Dim tbld() As System.IO.DirectoryInfo
            Dim dinfo As System.IO.DirectoryInfo
            tbld = startdir.GetDirectories
            For Each dinfo In tbld
                If m_mustexit Then
                    Exit For
                End If
                CompareListUseFiles2(webpath, cfilestodelete, cfiles, dinfo)
            Next
        End If
    End Sub

    Public Sub CleanFilesThatAreNotReferenced(ByVal cfilestodelete As Collection)
        m_countautodeletefiles = 0
        '----
        For i As Object = cfilestodelete.Count To 1 Step -1

            If m_mustexit Then
                Exit For
            End If

            Dim svalue As String = cfilestodelete.Item(i)

            ' These types stay on disk and in the collection even when unreferenced. EndsWith is
            ' case-sensitive here, so only lowercase extensions are kept.
            If (Not svalue.EndsWith(".xml")) And (Not svalue.EndsWith(".blog")) And (Not svalue.EndsWith(".css")) Then
                '----
                Dim myfilename As String = svalue.Replace("/", "\")
                Dim strfinalname As String
                '----
                strfinalname = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(m_kernel.WebPath, myfilename)

                Try
                    ' Counts attempts: a file that fails to delete is still counted and stays in
                    ' the collection.
                    m_countautodeletefiles += 1
                    '----
                    RaiseEvent DeleteFileEvent(myfilename)
                    '----- 
                    IO.File.Delete(strfinalname)
                    cfilestodelete.Remove(svalue)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    Public Function CountFilesinFolders()
        '----
        Dim startdir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(m_kernel.WebPath)
        ' Scanner récursivement le répertoire
        Return CountFilesinFolders2(startdir)
    End Function

    ''' <summary>
    ''' Returns the number of files in startdir and all its sub-folders; the sub-folders themselves
    ''' are not counted. For a folder that does not exist, it returns Nothing.
    ''' </summary>
    Private Function CountFilesinFolders2(ByVal startdir As System.IO.DirectoryInfo)
        '----
        If startdir.Exists = True Then
            ' Scaner récursivement les sous-répertoires

            Dim dinfo As System.IO.DirectoryInfo
            Dim counter As Object = 0
            For Each dinfo In startdir.GetDirectories
                counter = counter + CountFilesinFolders2(dinfo)
            Next dinfo

            Dim files() As System.IO.FileInfo = startdir.GetFiles()

            Return counter + files.Length
        End If
    End Function

    Public Sub CleanEmptyFolders()
        m_countautodeletefolders = 0
        ' Récupérer un objet de type DirectoryInfo correspondant au répertoire à examiner
        Dim startdir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(m_kernel.WebPath)
        '----
        ' Scanner récursivement le répertoire
        CleanEmptyFolders2(startdir)
    End Sub

    Private Sub CleanEmptyFolders2(ByVal startdir As System.IO.DirectoryInfo)
        ' There is no existence check here, so a missing web folder makes GetFiles throw to the
        ' caller of CleanEmptyFolders.
        Dim tblfiles() As System.IO.FileInfo = startdir.GetFiles
        Dim tbldirectories() As System.IO.DirectoryInfo = startdir.GetDirectories
        '----
        If tblfiles.Length = 0 And tbldirectories.Length = 0 Then
            ' Supprimer le répertoire s'il est vide
            Try
                ' Counted before Delete, so a folder that fails to delete is still counted.
                m_countautodeletefolders += 1
                startdir.Delete()
            Catch ex As Exception
            End Try
        Else
            ' Scaner récursivement les sous-répertoires
            Dim dinfo As System.IO.DirectoryInfo
            For Each dinfo In tbldirectories
                CleanEmptyFolders2(dinfo)
            Next dinfo
            If startdir.GetFiles.Length = 0 And startdir.GetDirectories.Length = 0 Then
                CleanEmptyFolders2(startdir)
            End If
        End If
    End Sub

    Public Sub MountList()
        Dim startdir As System.IO.DirectoryInfo

        ' Cleared here so a cancel from an earlier run does not stop this one. Setting m_mustexit
        ' from outside stops at the next check and leaves m_cfiles partial.
        m_mustexit = False

        ' Créer l'objet collection qui contiendra la liste des fichiers à supprimer
        m_cfiles = New Collection

        ' Récupérer un objet de type DirectoryInfo correspondant au répertoire à examiner
        startdir = New System.IO.DirectoryInfo(m_kernel.WebPath)

        '----
        AddFileUse(".\lmplayer.swf")
        AddFileUse(".\sitemap.xml")

        ' Scanner récursivement le répertoire
        MountListUseFiles(startdir)

        '---- Ajouter tous les fichiers xml de fichiers blog encore présent
        If m_mustexit Then
            Exit Sub
        End If

        ' Only .blog files already in the list are used, so a blog page must be referenced for its
        ' XML files to be kept.
        AddXMLFromBlogFile(startdir)

        '---- Ajouter les fichiers rss et parser le contenu
        If m_mustexit Then
            Exit Sub
        End If

        AddRSSFilesAddParse(startdir)

        '---- Ajouter tous les fichers trouvé dans les fichiers js
        If m_mustexit Then
            Exit Sub
        End If

        MountListUseFilesByExtention(startdir, ".js")

        '---- Ajouter tous les fichiers trouvé dans les fichiers css
        If m_mustexit Then
            Exit Sub
        End If

        MountListUseFilesByExtention(startdir, ".css")

        '---- Ajouter tous les fichiers trouvé dans les fichiers xml
        If m_mustexit Then
            Exit Sub
        End If

        ' The XML pass runs last so that XML files added by the blog and feed steps, or found in
        ' scripts and styles, are parsed too.
        MountListUseFilesByExtention(startdir, ".xml")

        If m_mustexit Then
            Exit Sub
        End If

    End Sub

End Class
