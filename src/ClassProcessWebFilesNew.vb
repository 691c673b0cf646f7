' Finds files under the kernel's web folder that no page, stylesheet, script or other text file
' refers to by name. MountList walks the folder tree and sorts each file by its extension into
' three collections: files that are only searched (pages), files that are both searched and looked
' for (.css, .js, .xml, .blog), and files that are only looked for. CheckList then reads each
' searched file as UTF-8 and removes from the looked-for collections every entry whose name
' appears in its text, so what remains afterwards is unreferenced. MountList must run before
' CheckList, and setting m_mustexit stops either one early.
Imports LMHypKernelWrp11

Public Class ClassProcessWebFilesNew

    Private m_kernel As CLMKernel
    ''' <summary>
    ''' Cancellation flag polled inside the folder walk and the compare loops; MountList and
    ''' CheckList reset it to False when they start.
    ''' </summary>
    Public m_mustexit As Boolean

    ''' <summary>
    ''' One file found during the walk: name is the bare file name that is matched against file
    ''' text, filename is the full path, and ToString returns title.
    ''' </summary>
    Public Class CFile
        Public name As String
        Public filename As String
        Public title As String

        Public Overrides Function ToString() As String
            Return title
        End Function
    End Class

    ''' <summary>
    ''' These are Microsoft.VisualBasic.Collection objects, so their indexes start at 1.
    ''' </summary>
    Public m_cfilesToParse As New Collection
    Public m_cfilesToParseAndToFind As New Collection
    Public m_cfilesToFind As New Collection
    ''' <summary>
    ''' Maps a resized image name to the name of its original, e.g. "photo_lmresized_200.jpg" to
    ''' "photo.jpg", so that finding the resized file in some text keeps the original as well.
    ''' </summary>
    Public m_cfilesAssociation As New Dictionary(Of String, String)
    Public m_countautodeletefiles As Integer = 0
    Public m_countautodeletefolders As Integer = 0
    Public Event FileCompareEvent(ByVal filename As String) 'RaiseEvent is used to advertise the status for GUI update


    Sub New(ByVal kernel As CLMKernel)
        m_kernel = kernel
    End Sub

    Private Sub TraverseFolders(ByVal startdir As System.IO.DirectoryInfo)
        Dim dirs As IO.DirectoryInfo
        Dim fils As IO.FileInfo

        If startdir.Exists Then
            ' The jQuery, jQuery Mobile and admin folders are skipped together with everything
            ' beneath them; the path compared against is a plain string concatenation with
            ' WebPath.
            If startdir.FullName <> m_kernel.WebPath & "wc-jquery" Then
                If startdir.FullName <> m_kernel.WebPath & "wc-jqueryMobile" Then
                    If startdir.FullName <> m_kernel.WebPath & "admin" Then
                        For Each fils In startdir.GetFiles
                            If m_mustexit = True Then Exit Sub
                            ' lmplayer.swf and sitemap.xml are not listed at all, so they are
                            ' neither searched nor reported as unreferenced.
                            If fils.Name <> "lmplayer.swf" Then
                                If fils.Name <> "sitemap.xml" Then
                                    Dim test As New CFile
                                    test.name = fils.Name
                                    ' Dictionary.Add throws when the same resized name occurs in
                                    ' two folders; the exception is swallowed and the first
                                    ' mapping stays.
                                    Try
                                        If test.name.ToLower.Contains("_lmresized_") Then
                                            ' The original's name is the part before the first
                                            ' "_lmresized_" (found case-insensitively) plus the
                                            ' extension, e.g. "Pic_LMResized_1.png" gives
                                            ' "Pic.png".
                                            m_cfilesAssociation.Add(test.name, test.name.Substring(0, test.name.ToLower.IndexOf("_lmresized_")) & fils.Extension)
                                        End If
                                    Catch ex As Exception

                                    End Try
                                    test.filename = fils.FullName

                                    ' The extension decides the list: .css/.js/.xml/.blog go to
                                    ' both roles, .htm/.html/.asp/.php to search-only, anything
                                    ' else, including files with no extension, to find-only.
                                    If IsFileToParseAndToFind(fils.Extension) Then
                                        m_cfilesToParseAndToFind.Add(test)
                                    Else
                                        If IsFileToParse(fils.Extension) Then
                                            m_cfilesToParse.Add(test)
                                        Else
                                            m_cfilesToFind.Add(test)
                                        End If
                                    End If
                                End If
                            End If

                        Next
                        ' Subfolders are walked after the folder's own files, depth first.
                        For Each dirs In startdir.GetDirectories
                            Call TraverseFolders(dirs)
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes from list_cfilesToFind each entry whose name occurs, ignoring case, anywhere in the
    ''' text of any file in list_cfilesToParse; a file that cannot be opened or read is skipped and
    ''' raises no events.
    ''' </summary>
    Private Sub CheckFilesInList(ByVal list_cfilesToParse As Collection, ByVal list_cfilesToFind As Collection)
        ' Size of the find list when the pass starts; each parse file that is read raises this
        ' many FileCompareEvent events in total, even as the list shrinks.
        Dim count = list_cfilesToFind.Count
        For Each filePar As CFile In list_cfilesToParse
            If m_mustexit = True Then Exit Sub


            Dim fileStream As IO.StreamReader
            Dim outstring As String
            Dim cfileFindTmp As CFile
            Try
                fileStream = New IO.StreamReader(filePar.filename, System.Text.Encoding.UTF8)
            Catch ex As Exception
                Continue For
            End Try
            Try
                outstring = fileStream.ReadToEnd
            Catch ex As Exception
                fileStream.Close()
                Continue For
            End Try
            Dim initialCount = list_cfilesToFind.Count

            Dim c = list_cfilesToFind.Count
            ' Walks backwards so that Remove(i) only shifts entries already visited; the bounds
            ' are fixed on entry, so decrementing c does not shorten this loop.
            For i = c To 1 Step -1
                RaiseEvent FileCompareEvent(filePar.filename) 'Call FileCompareEvent
                ' Lets the window process messages, so a cancel that sets m_mustexit can take
                ' effect in the middle of a file.
                Application.DoEvents()
                If m_mustexit = True Then
                    fileStream.Close()
                    Exit Sub
                End If
                ' Removing an associated original can leave the list shorter than i, so the index
                ' is checked before use.
                If list_cfilesToFind.Count >= i Then
                    cfileFindTmp = list_cfilesToFind.Item(i)
                    Dim name = cfileFindTmp.name
                    ' A plain substring match: a name that is part of a longer name in the text
                    ' also counts as found.
                    If outstring.IndexOf(name, 0, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        c -= 1
                        list_cfilesToFind.Remove(i)

                        ' Keep the associated original file too.
                        If m_cfilesAssociation.ContainsKey(cfileFindTmp.name) Then
                            Dim associatedFile As String = String.Empty
                            m_cfilesAssociation.TryGetValue(cfileFindTmp.name, associatedFile)
                            ' Searches from the current c downward for the original named in the
                            ' association; at most one match is removed, and the mapping is then
                            ' dropped.
                            For j = c To 1 Step -1
                                If list_cfilesToFind.Count >= j Then
                                    If list_cfilesToFind.Item(j).name = associatedFile Then
                                        c -= 1
                                        list_cfilesToFind.Remove(j)
                                        m_cfilesAssociation.Remove(name)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                    End If
                End If
            Next

            ' Raises the remaining count - initialCount events, e.g. 10 at pass start and 7 now
            ' gives 3 empty events after the 7 compare events.
            For j = initialCount To count - 1
                RaiseEvent FileCompareEvent("")
            Next

            fileStream.Close()
        Next

    End Sub

    Private Sub CheckFileFound(ByVal startdir As System.IO.DirectoryInfo)
        ' Three passes in order: pages against find-only files, stylesheets, scripts and similar
        ' against find-only files, then pages against the both-role files.
        CheckFilesInList(m_cfilesToParse, m_cfilesToFind)
        CheckFilesInList(m_cfilesToParseAndToFind, m_cfilesToFind)
        CheckFilesInList(m_cfilesToParse, m_cfilesToParseAndToFind)
    End Sub

    ''' <summary>
    ''' Sum of products of list sizes, e.g. 5 find-only, 2 page and 3 both-role files give 5*2 + 3*2
    ''' + 5*3 = 31.
    ''' </summary>
    Public Function GetCount()
        Dim cfilesPageToParseCount = m_cfilesToFind.Count * m_cfilesToParse.Count
        Dim cfilesSiteToParseCount = m_cfilesToParseAndToFind.Count * m_cfilesToParse.Count
        Dim cfilesAllToParseAndToFindCount = m_cfilesToFind.Count * m_cfilesToParseAndToFind.Count

        Return cfilesPageToParseCount + cfilesSiteToParseCount + cfilesAllToParseAndToFindCount
    End Function

    ''' <summary>
    ''' Removes the first entry with this full path from the find-only list, otherwise from the
    ''' both-role list; the page list is not touched and an unknown path changes nothing.
    ''' </summary>
    Public Sub RemoveFileInList(ByVal filename As String)

        For i = m_cfilesToFind.Count To 1 Step -1
            If m_cfilesToFind.Item(i).filename = filename Then
                m_cfilesToFind.Remove(i)
                Exit Sub
            End If
        Next

        For i = m_cfilesToParseAndToFind.Count To 1 Step -1
            If m_cfilesToParseAndToFind.Item(i).filename = filename Then
                m_cfilesToParseAndToFind.Remove(i)
                Exit Sub
            End If
        Next


    End Sub

    ''' <summary>
    ''' Extensions come from FileInfo.Extension, which includes the leading dot; matching ignores
    ''' case.
    ''' </summary>
    Private Function IsFileToParse(ByVal extention As String) As Boolean
        Select Case extention.ToLower
            Case ".htm", ".html", ".asp", ".php"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Function IsFileToParseAndToFind(ByVal extention As String) As Boolean
        Select Case extention.ToLower
            Case ".css", ".js", ".xml", ".blog"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub CleanEmptyFolders()
        ' Counter is reset, then empty folders are removed from WebPath downwards.
        m_countautodeletefolders = 0
        Dim startdir As New System.IO.DirectoryInfo(m_kernel.WebPath)
        Call CleanEmptyFolders2(startdir)
    End Sub

    Private Sub CleanEmptyFolders2(ByVal startdir As System.IO.DirectoryInfo)
        Dim dirs As IO.DirectoryInfo
        Dim fils As IO.FileInfo() = startdir.GetFiles
        Dim ds As IO.DirectoryInfo() = startdir.GetDirectories()



        ' A folder with no files and no subfolders is deleted, WebPath itself included; the
        ' counter rises before Delete, so a failed deletion is counted too and its error
        ' swallowed.
        If fils.Length = 0 And ds.Length = 0 Then
            Try
                m_countautodeletefolders += 1
                startdir.Delete()
            Catch ex As Exception

            End Try
        End If
        ' Children come from the list taken before any deletion, so a parent that only becomes
        ' empty once its children are gone stays until the next call.
        For Each dirs In ds
            Call CleanEmptyFolders2(dirs)

        Next
    End Sub

    Public Sub MountList()
        ' All lists and the association map are cleared before walking, so each call rebuilds them
        ' from scratch.
        m_mustexit = False
        m_cfilesToParse.Clear()
        m_cfilesToFind.Clear()
        m_cfilesToParseAndToFind.Clear()
        m_cfilesAssociation.Clear()

        Dim startdir As New System.IO.DirectoryInfo(m_kernel.WebPath)
        Call TraverseFolders(startdir)
        If m_mustexit = True Then Exit Sub


    End Sub

    Public Sub CheckList()
        ' Nothing is cleared here: a second call keeps the first pass's results and searches only
        ' what is still listed.
        m_mustexit = False
        Dim startdir As New System.IO.DirectoryInfo(m_kernel.WebPath)
        Call CheckFileFound(startdir)
        If m_mustexit = True Then Exit Sub
    End Sub

End Class
