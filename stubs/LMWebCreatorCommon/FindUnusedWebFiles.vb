' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): finds the files of a web folder that no page, style sheet or script there refers to.
Imports System.Collections.Concurrent
Imports System.IO

Namespace Global.LMWebCreatorCommon.Analysis

    Public Class FindUnusedWebFiles
        Private Shared ReadOnly PageExtensions As String() = {".html", ".htm", ".php"}
        Private Shared ReadOnly ScannedExtensions As String() = {".html", ".htm", ".php", ".css", ".js", ".xml", ".json"}

        Private ReadOnly m_webPath As String
        Private m_scanned As New List(Of String)

        Public m_cfilesToFind As New ConcurrentDictionary(Of String, CFile)(StringComparer.OrdinalIgnoreCase)
        Public Property IsCancelled As Boolean

        Public Event FileCompareEvent(file As String)

        Public Sub New(webPath As String)
            m_webPath = webPath.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
        End Sub

        Private Shared Function HasExtension(file As String, extensions As String()) As Boolean
            Return extensions.Contains(Path.GetExtension(file).ToLowerInvariant())
        End Function

        ''' <summary>Lists every file of the web folder except the pages as candidates, and the pages, style sheets and scripts to read.</summary>
        Public Sub MountList()
            m_cfilesToFind.Clear()
            m_scanned = New List(Of String)
            If Not Directory.Exists(m_webPath) Then Return
            For Each f As String In Directory.EnumerateFiles(m_webPath, "*", SearchOption.AllDirectories)
                If IsCancelled Then Return
                If HasExtension(f, ScannedExtensions) Then m_scanned.Add(f)
                If Not HasExtension(f, PageExtensions) Then m_cfilesToFind(f) = New CFile(f)
            Next
        End Sub

        Public Function GetCount() As Integer
            Return m_scanned.Count
        End Function

        ''' <summary>Reads each listed file and drops from the candidates every file whose name it mentions.</summary>
        Public Function CheckList() As Task
            Return Task.Run(
                Sub()
                    For Each f As String In m_scanned
                        If IsCancelled Then Return
                        Dim content As String
                        Try
                            content = File.ReadAllText(f)
                        Catch ex As IOException
                            content = ""
                        End Try
                        For Each cf As CFile In m_cfilesToFind.Values
                            If Not String.Equals(cf.Filename, f, StringComparison.OrdinalIgnoreCase) AndAlso content.IndexOf(cf.Name, StringComparison.OrdinalIgnoreCase) >= 0 Then
                                Dim removed As CFile = Nothing
                                m_cfilesToFind.TryRemove(cf.Filename, removed)
                            End If
                        Next
                        RaiseEvent FileCompareEvent(Path.GetFileName(f))
                    Next
                End Sub)
        End Function

        Public Sub Cancel()
            IsCancelled = True
        End Sub

        Public Sub CleanEmptyFolders()
            If Not Directory.Exists(m_webPath) Then Return
            For Each d As String In Directory.GetDirectories(m_webPath, "*", SearchOption.AllDirectories).OrderByDescending(Function(s) s.Length)
                If Not Directory.EnumerateFileSystemEntries(d).Any() Then Directory.Delete(d)
            Next
        End Sub

        Public Class CFile
            Public ReadOnly Property Filename As String
            Public Property Title As String

            Public Sub New(file As String)
                Filename = file
                Title = file
            End Sub

            Public ReadOnly Property Name As String
                Get
                    Return Path.GetFileName(Filename)
                End Get
            End Property

            Public Overrides Function ToString() As String
                Return Title
            End Function
        End Class
    End Class

End Namespace
