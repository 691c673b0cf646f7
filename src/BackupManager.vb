Imports System.Windows.Forms

''' <summary>
''' Handles the creation of backup of web projects
''' </summary>
Public Class BackupManager
    Private m_frmProg As XCopyProgress
    Private m_parentForm As Form

    Public Sub New(ByVal parentForm As Form)
        m_parentForm = parentForm

    End Sub

    ''' <summary>
    ''' Copies the whole folder that holds sourceFile into destFile's folder, then renames the
    ''' copied main file. For example, a\main.x saved as b\new.x copies a into b and moves b\main.x
    ''' to b\new.x. Returns False if the user cancelled.
    ''' </summary>
    Public Function SaveAs(ByVal sourceFile As String, ByVal destFile As String) As Boolean
        If Not IO.File.Exists(sourceFile) Then
            Throw New Exception("Source file does not exist: '" & sourceFile & "'")
        End If

        Dim fiSourceFile As New IO.FileInfo(sourceFile)
        Dim fiDestFile As New IO.FileInfo(destFile)

        m_frmProg = New XCopyProgress
        m_frmProg.Show(m_parentForm)
        XCopyBranch(fiSourceFile.DirectoryName, fiDestFile.DirectoryName)
        ' Read the cancel flag before the progress form is closed and released.
        Dim bOk As Boolean = Not m_frmProg.UserCancelled
        m_frmProg.Close()
        m_frmProg = Nothing
        'Now ensure that the file has been copied with destination names
        Dim destIndex As New IO.FileInfo(fiDestFile.DirectoryName & "\" & fiSourceFile.Name)
        ' The check is an exact string comparison. MoveTo throws if destFile already exists.
        If bOk AndAlso destIndex.FullName <> destFile Then
            destIndex.MoveTo(destFile)
        End If

        Return bOk
    End Function
    ''' <summary>
    ''' Copy all content from one branch to another
    ''' </summary>
    ''' <param name="src"></param>
    ''' <param name="dst"></param>
    ''' <returns>Number of file copied</returns>
    ''' <remarks></remarks>
    Private Function XCopyBranch(ByVal src As String, ByVal dst As String) As Integer
        ' The count includes newly created folders as well as copied files.
        Dim iCount As Integer = 0
        m_frmProg.PushFilename(src)
        ' Cancel is checked before each folder and each file, so a cancel returns a partial count.
        If m_frmProg.UserCancelled Then Return 0
        If Not IO.Directory.Exists(src) Then Throw New Exception("XCopyBranch: Source folder (" & src & ") does not exist")
        'Ensure the destination directory exists
        If Not IO.Directory.Exists(dst) Then
            Try
                IO.Directory.CreateDirectory(dst)
            Catch ex As Exception
                MsgBox("Unable to create destination folder " & dst & " (Exception: " & ex.Message)
                ' If the folder can't be created, this branch and all its subfolders are skipped.
                Return 0
            End Try
            iCount += 1
        End If
        Dim diSrc As New IO.DirectoryInfo(src)

        'First copy a all files in source directory
        For Each fi As IO.FileInfo In diSrc.GetFiles
            m_frmProg.PushFilename(fi.FullName)
            If m_frmProg.UserCancelled Then Return iCount
            'Try to make a copy of the file
            Dim destName As String = dst & "\" & fi.Name
            'Only copy if needed
            If IO.File.Exists(destName) Then
                Dim fiDest As New IO.FileInfo(destName)
                If (fiDest.Length = fi.Length) And _
                    (fiDest.LastWriteTimeUtc = fi.LastWriteTimeUtc) Then
                    'Already got this one, continue
                    Continue For
                End If
            End If
            ' A failed file shows a message and the copy goes on with the rest.
            Try
                fi.CopyTo(destName, True) 'Copy and overwrite silently
                iCount += 1
            Catch ex As Exception
                MsgBox("Error copying file '" & fi.FullName & "' to '" & destName & "' (Exception: " & ex.Message & ")")
            End Try
        Next

        'Then copy all files in sub directories
        For Each diNext As IO.DirectoryInfo In diSrc.GetDirectories
            iCount += XCopyBranch(diNext.FullName, dst & "\" & diNext.Name)
        Next
        Return iCount

    End Function
End Class
