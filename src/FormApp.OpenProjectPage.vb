' Fills the open-project page with two thumbnail lists and opens or creates projects from it. The
' recent list comes from the preference history, and the browse list comes from the projects in
' the folder picked in UcExplorerBrowser1. Each entry gets a 255x255 tile: a rounded frame with
' the first page's ~tn_ thumbnail drawn on it, or a fallback bitmap. Every item's Tag holds the
' project path, which ribButOpenOK_Click passes to OpenDocument for the tab that is showing.
' CheckOpenProjectButtonState keeps the OK button in step with the selection after a list changes.
Imports System.IO
Imports LMWebCreatorCommon
Imports LMUtilRes11

Partial Public Class FormApp
    Inherits Form

    ''' <summary>
    ''' Rebuilds the recent list from the history. The index i only advances for files that exist.
    ''' When a missing file is removed, the same index is read again, and the loop condition
    ''' re-reads the history count on each pass.
    ''' </summary>
    Private Sub UpdateListViewRecent()
        Dim fi As FileInfo = New FileInfo(System.Windows.Forms.Application.ExecutablePath)
        ' The trailing backslash lets the fallback path "Lib\..." be appended directly.
        Dim sDir As String = fi.Directory.FullName & "\"
        Dim sPrj As String
        Dim bmp As CBmp
        Dim gbmp As Bitmap
        Dim rect As Rectangle
        Dim roundPath As Drawing2D.GraphicsPath
        Dim g As Graphics

        ' Items and images are cleared together because each item's ImageIndex is its bitmap's
        ' position in ImageListRecent.
        ListViewRecent.Items.Clear()
        ImageListRecent.Images.Clear()

        ListViewRecent.BeginUpdate()
        Dim i As Integer = 0
        Dim filedeleted As Boolean = False
        While (i < m_preference.GetNbHistoryFiles())
            sPrj = m_preference.GetHistoryFile(i)
            Dim prjFile As FileInfo = New FileInfo(sPrj)
            If Not (System.IO.File.Exists(sPrj)) Then
                m_preference.RemoveHistoryFile(sPrj)
                filedeleted = True
            Else
                ' GetThumbnailFilename can throw, for example when the project file can't be
                ' opened for reading. Any failure falls back to the notfound bitmap, so every
                ' existing project still gets an item.
                Try
                    Dim s As String = GetThumbnailFilename(sPrj)
                    If (s <> "") Then
                        bmp = New CBmp(s)
                    Else
                        bmp = New CBmp(sDir + "Lib\Materials\Projects\notfound.bmp")
                    End If
                Catch ex As Exception
                    bmp = New CBmp(sDir + "Lib\Materials\Projects\notfound.bmp")
                End Try
                ' The bitmap is fitted into a 235x235 box and drawn 10 px in from the corner,
                ' which leaves a margin inside the 255x255 tile (10 + 235 + 10 = 255).
                gbmp = New Bitmap(255, 255, Imaging.PixelFormat.Format32bppArgb)
                bmp.GetBmpBestFitRect(235, 235, rect)
                g = Graphics.FromImage(gbmp)
                roundPath = New Drawing2D.GraphicsPath()
                ' The frame runs from 0 to 254 so the 1 px pen stays inside the 255 px bitmap.
                AddRoundRect(roundPath, 0, 0, 254, 254, 15)
                Using fillBrush As New SolidBrush(Color.FromArgb(239, 246, 253))
                    g.FillPath(fillBrush, roundPath)
                End Using
                Using framePen As New Pen(Color.FromArgb(139, 160, 188))
                    g.DrawPath(framePen, roundPath)
                End Using
                ' A drawing failure is ignored, so the item still appears with an empty framed
                ' tile.
                Try
                    If bmp.Active() Then
                        bmp.Draw(g, rect.X + 10, rect.Y + 10, rect.Width, rect.Height)
                    End If
                Catch
                End Try
                ' Only the Graphics object and the path are disposed here. gbmp stays alive
                ' because the image list holds it.
                g.Dispose()
                roundPath.Dispose()
                ImageListRecent.Images.Add(gbmp)
                ' The label is the file name without its extension, so "Site.lwc" becomes "Site".
                Dim item As ListViewItem = ListViewRecent.Items.Add(prjFile.Name.Substring(0, prjFile.Name.Length - prjFile.Extension.Length))
                item.ToolTipText = prjFile.FullName
                item.Tag = sPrj
                item.ImageIndex = ImageListRecent.Images.Count - 1
                i += 1
            End If
        End While
        ListViewRecent.EndUpdate()
        ' The preferences are saved only when entries were removed from the history.
        If filedeleted Then
            m_preference.Save()
        End If

        ' Selecting the first item means CheckOpenProjectButtonState enables OK whenever the list
        ' is not empty.
        If ListViewRecent.Items.Count > 0 Then
            ListViewRecent.Items(0).Selected = True
        End If
        CheckOpenProjectButtonState()
    End Sub

    ''' <summary>
    ''' Builds a closed rounded rectangle from four lines and four 90° arcs, truncating every
    ''' coordinate with Int. Trace with X=Y=0, width=254, radius=15: the top line runs from x=15 to
    ''' 224, and the first arc sits in the 30x30 box at x=224 sweeping from 270° to 360°. When
    ''' radius is 0 no arcs are added, leaving four joined lines. GraphicsPath connects consecutive
    ''' segments, and CloseFigure joins the last point to the first.
    ''' </summary>
    Public Sub AddRoundRect(gp As System.Drawing.Drawing2D.GraphicsPath, X As Single, Y As Single, width As Single, height As Single, radius As Single)
        gp.AddLine(Int(X + radius), Int(Y), Int(X + width - radius * 2), Int(Y))

        If radius > 0 Then gp.AddArc(Int(X + width - (radius * 2)), Int(Y), Int(radius * 2), Int(radius * 2), 270, 90)
        gp.AddLine(Int(X + width), Int(Y + radius), Int(X + width), Int(Y + height - radius * 2))

        If radius > 0 Then gp.AddArc(Int(X + width - (radius * 2)), Int(Y + height - (radius * 2)), Int(radius * 2), Int(radius * 2), 0, 90)
        gp.AddLine(Int(X + width - radius * 2), Int(Y + height), Int(X + radius), Int(Y + height))

        If radius > 0 Then gp.AddArc(Int(X), Int(Y + height - (radius * 2)), Int(radius * 2), Int(radius * 2), 90, 90)
        gp.AddLine(Int(X), Int(Y + height - radius * 2), Int(X), Int(Y + radius))
        If radius > 0 Then gp.AddArc(Int(X), Int(Y), Int(radius * 2), Int(radius * 2), 180, 90)
        gp.CloseFigure()

    End Sub

    ''' <summary>
    ''' Returns the thumbnail for the project's first page, or "" when the project has no page name
    ''' or no thumbnail exists. The page is resolved against the project's folder, then its base
    ''' name is used. For example, if the page resolves to D:\Site\index.html, the method checks
    ''' D:\Site\~tn_index.png and then D:\Site\~tn_index.gif, and PNG wins when both exist.
    ''' </summary>
    Public Function GetThumbnailFilename(prj As String) As String
        Dim fi As FileInfo = New FileInfo(prj)
        Dim sPage As String = GetPageName(prj)
        If sPage = "" Then
            Return ""
        End If
        sPage = PathUtilities.FileToAbsolutePath(fi.DirectoryName + "\", sPage)
        fi = New FileInfo(sPage)
        sPage = Mid(fi.Name, 1, Len(fi.Name) - Len(fi.Extension))
        Dim s As String = fi.DirectoryName + "\~tn_" + sPage + ".png"
        If (System.IO.File.Exists(s)) Then
            Return s
        End If
        s = fi.DirectoryName + "\~tn_" + sPage + ".gif"
        If (System.IO.File.Exists(s)) Then
            Return s
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Reads the project as UTF-8 text to find its first page name. The reader is created outside
    ''' the Try blocks, so a file that can't be opened throws to the caller. EndsWith here is
    ''' case-sensitive, so only a lowercase ".xsc" uses the FirstNode branch.
    ''' </summary>
    Private Function GetPageName(projectname As String) As String
        Dim objComputer As System.IO.StreamReader
        objComputer = New System.IO.StreamReader(projectname, System.Text.Encoding.UTF8)

        If projectname.EndsWith(".xsc") Then
            Try
                Dim sTemp As String
                Do Until objComputer.EndOfStream
                    sTemp = objComputer.ReadLine().Trim()
                    Dim pos As Integer = InStr(sTemp, "FirstNode=")
                    If pos > 0 Then
                        ' InStr is 1-based and "FirstNode=" has 10 characters, so Mid starts just
                        ' after it. For example, "FirstNode=home.htm" gives pos 1, and Mid from 11
                        ' returns "home.htm".
                        Dim sPag As String = Mid(sTemp, pos + 10)
                        objComputer.Close()
                        Return sPag
                    End If
                Loop
                objComputer.Close()
            Catch ex As Exception
                objComputer.Close()
                Return ""
            End Try


        Else
            Try
                Dim sTemp As String
                Do Until objComputer.EndOfStream
                    sTemp = objComputer.ReadLine().Trim()
                    If sTemp = "GENERAL {" Then
                        ' The page name is the trimmed line right after "GENERAL {". If that
                        ' header is the last line, ReadLine returns Nothing and Trim throws, which
                        ' the Catch turns into "".
                        sTemp = objComputer.ReadLine().Trim()
                        objComputer.Close()
                        Return sTemp
                    End If
                Loop
                objComputer.Close()
            Catch ex As Exception
                objComputer.Close()
                Return ""
            End Try
        End If
        Return ""
    End Function

    Private Sub ListViewRecent_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListViewRecent.DoubleClick
        ribButOpenOK_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the full path of the item under the mouse. The tooltip is set only when its text
    ''' changes, so it isn't reset on every mouse move.
    ''' </summary>
    Friend Sub ListViewRecent_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListViewRecent.MouseMove
        Dim item As ListViewItem = ListViewRecent.GetItemAt(e.X, e.Y)
        If item Is Nothing Then
            If ToolTip1.GetToolTip(ListViewRecent) <> "" Then
                ToolTip1.SetToolTip(ListViewRecent, "")
            End If
        Else
            If ToolTip1.GetToolTip(ListViewRecent) <> item.ToolTipText Then
                ToolTip1.SetToolTip(ListViewRecent, item.ToolTipText)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected item of whichever tab is showing, using the path in its Tag. The
    ''' backstage view is hidden only if a document ended up open; otherwise the page stays up.
    ''' </summary>
    Friend Sub ribButOpenOK_Click(sender As System.Object, e As System.EventArgs) Handles ribButOpenOK.Click

        Dim item As ListViewItem = Nothing
        ribFormApp.Cursor = Cursors.WaitCursor
        If Me.ribTabControlOpen.SelectedTabPage Is Me.ribTabPageRecent Then
            If ListViewRecent.SelectedItems.Count > 0 Then
                item = ListViewRecent.SelectedItems.Item(0)
            End If
        Else
            If ListView1.SelectedItems.Count > 0 Then
                item = ListView1.SelectedItems.Item(0)
            End If
        End If
        If (item IsNot Nothing) Then
            OpenDocument(CStr(item.Tag), VBHelpers.OpenDocumentOption.None)
        End If
        If Me.FormDocument IsNot Nothing Then
            ribFormApp.BackstageViewVisible = False
        End If
        ribFormApp.Cursor = Cursors.Default
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Runs when the browse tab is entered. A nonzero result from GetOpenFileInitialDirectory means
    ''' a base folder was returned. The localized project directory name is then appended, and the
    ''' result is stored back before the explorer is initialised at that path.
    ''' </summary>
    Friend Sub ribTabPageBrowse_Click(sender As System.Object, e As System.EventArgs) Handles ribTabPageBrowse.Enter
        Dim s As String = Nothing
        Dim r As Integer = KernelCtx.BidonKernel.GetOpenFileInitialDirectory("Path_Projects", s)

        If r <> False Then
            s = s & "\" & AppCtx.ResManApp.GetString("RES_PROJECTDIRECTORY") & "\"
            KernelCtx.BidonKernel.SetOpenFileInitialDirectory("Path_Projects", s)
        End If
        Cursor = Cursors.WaitCursor
        UcExplorerBrowser1.Init(CoreCtx.IsMobile)
        UcExplorerBrowser1.SetPath(s)

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the browse list whenever the explorer's folder changes, building each tile the same
    ''' way as UpdateListViewRecent. A Nothing folder leaves the list empty.
    ''' </summary>
    Private Sub UcExplorerBrowser1_SelectionChanged(ByVal newFolder As System.String) Handles UcExplorerBrowser1.SelectionChanged
        CheckOpenProjectButtonState()
        ListView1.Items.Clear()
        ImageListBrowse.Images.Clear()
        If newFolder IsNot Nothing Then
            Dim bmp As CBmp
            Dim gbmp As Bitmap
            Dim rect As Rectangle
            Dim roundPath As Drawing2D.GraphicsPath
            Dim g As Graphics
            Dim sDir As String
            Cursor = Cursors.WaitCursor
            Dim fi As FileInfo = New FileInfo(System.Windows.Forms.Application.ExecutablePath)
            sDir = fi.Directory.FullName & "\"
            ' Only the paths returned by GetProjects are listed, each as one item tied to its
            ' bitmap through ImageIndex.
            Dim aProjects As String() = UcExplorerBrowser1.GetProjects()
            For Each sPrj As String In aProjects

                Try
                    Dim s As String = GetThumbnailFilename(sPrj)
                    If (s <> "") Then
                        bmp = New CBmp(s)
                    Else
                        bmp = New CBmp(sDir + "Lib\Materials\Projects\notfound.bmp")
                    End If
                Catch ex As Exception
                    bmp = New CBmp(sDir + "Lib\Materials\Projects\notfound.bmp")
                End Try
                gbmp = New Bitmap(255, 255, Imaging.PixelFormat.Format32bppArgb)
                bmp.GetBmpBestFitRect(235, 235, rect)
                g = Graphics.FromImage(gbmp)
                roundPath = New Drawing2D.GraphicsPath()
                AddRoundRect(roundPath, 0, 0, 254, 254, 15)
                Using fillBrush As New SolidBrush(Color.FromArgb(239, 246, 253))
                    g.FillPath(fillBrush, roundPath)
                End Using
                Using framePen As New Pen(Color.FromArgb(139, 160, 188))
                    g.DrawPath(framePen, roundPath)
                End Using
                Try
                    If bmp.Active() Then
                        bmp.Draw(g, rect.X + 10, rect.Y + 10, rect.Width, rect.Height)
                    End If
                Catch
                End Try
                g.Dispose()
                roundPath.Dispose()
                ImageListBrowse.Images.Add(gbmp)
                Dim prjFile As FileInfo = New FileInfo(sPrj)
                Dim item As ListViewItem = ListView1.Items.Add(prjFile.Name.Substring(0, prjFile.Name.Length - prjFile.Extension.Length))
                item.ToolTipText = prjFile.FullName
                item.Tag = sPrj
                item.ImageIndex = ImageListBrowse.Images.Count - 1
            Next
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ListView1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListView1.DoubleClick
        ribButOpenOK_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' OK is enabled only when the list on the active tab has a selection. The refresh button is
    ''' visible only on the browse tab.
    ''' </summary>
    Private Sub CheckOpenProjectButtonState()
        If Me.ribTabControlOpen.SelectedTabPage Is Me.ribTabPageBrowse Then
            ribButOpenOK.Enabled = ListView1.SelectedItems.Count > 0
            ribButRefresh.Visible = True
        Else
            ribButOpenOK.Enabled = ListViewRecent.SelectedItems.Count > 0
            ribButRefresh.Visible = False
        End If
    End Sub


    Friend Sub ListView1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseMove
        Dim item As ListViewItem = ListView1.GetItemAt(e.X, e.Y)
        If item Is Nothing Then
            If ToolTip1.GetToolTip(ListView1) <> "" Then
                ToolTip1.SetToolTip(ListView1, "")
            End If
        Else
            If ToolTip1.GetToolTip(ListView1) <> item.ToolTipText Then
                ToolTip1.SetToolTip(ListView1, item.ToolTipText)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a project through a hidden FormDocument loaded with the mobile (.lmc) or desktop
    ''' (.lwc) template. The result code i drives what follows: 1 opens the new project normally, 3
    ''' opens it with InPlaceUpdate, 2 goes through OpenDocumentAfterCopyTemplate, and 0 or less
    ''' opens nothing.
    ''' </summary>
    Friend Sub ribFileNewProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribFileNewProject.Click, ribFileNewProject2.Click
        Dim i As Integer

        Dim sPrjName As String = ""


        Dim dummyLicKey As Boolean = CoreCtx.LicenseIsValid()

        Dim MenuDoc As FormDocument
        MenuDoc = New FormDocument(m_taskMgr, True)
        MenuDoc.SetPreference(m_preference)
        MenuDoc.Visible = False

        Dim fi As FileInfo = New FileInfo(System.Windows.Forms.Application.ExecutablePath)
        If (CoreCtx.IsMobile) Then
            MenuDoc.LoadFile(fi.Directory.FullName & "\Lib\Materials\Projects\Project.lmc", "")
        Else
            MenuDoc.LoadFile(fi.Directory.FullName & "\Lib\Materials\Projects\Project.lwc", "")
        End If

        Dim s As String = Nothing
        ' Sets the initial projects directory the same way as ribTabPageBrowse_Click, before
        ' CreateNewProject runs.
        Dim r As Integer = KernelCtx.BidonKernel.GetOpenFileInitialDirectory("Path_Projects", s)

        If r <> False Then
            s = s & "\" & AppCtx.ResManApp.GetString("RES_PROJECTDIRECTORY") & "\"
            KernelCtx.BidonKernel.SetOpenFileInitialDirectory("Path_Projects", s)

        End If

        i = MenuDoc.CreateNewProject()
        If i > 0 Then
            ribFormApp.Cursor = Cursors.WaitCursor
            sPrjName = MenuDoc.Context.Project.Filename
            ' For every positive code except 3, the new project file is reloaded, GenPag is set to
            ' 0, projectAlignment to 2, and the project is saved.
            If i <> 3 Then
                MenuDoc.Context.Project.LoadFile(sPrjName)
                MenuDoc.Context.Project.GenPag = 0

                MenuDoc.Context.Project.projectAlignment = 2
                MenuDoc.Context.SaveProject()
            End If
        End If
        ' The temporary document and the panels are cleaned up for every result code, including
        ' cancellation, before anything is opened.
        m_FormBarListElements.UcObjectTree1.ClearAll()
        Me.m_UcElement.CleanObjectsNotManageTabelems()
        MenuDoc.CleanAll()
        MenuDoc.Close()
        MenuDoc.Dispose()
        MenuDoc = Nothing


        Dim reopeninfo As Integer = -1
        If i = 1 Or i = 3 Then
            reopeninfo = VBHelpers.OpenDocumentOption.None
            If i = 3 Then
                reopeninfo = VBHelpers.OpenDocumentOption.InPlaceUpdate
            End If
            OpenDocument(sPrjName, reopeninfo)
            If Me.FormDocument IsNot Nothing Then
                ribFormApp.BackstageViewVisible = False
            End If
            ribFormApp.Cursor = Cursors.Default
        Else
            If i = 2 Then
                ' Code 2 hands the created project name to OpenDocumentAfterCopyTemplate instead
                ' of OpenDocument.
                OpenDocumentAfterCopyTemplate(sPrjName)
            End If
        End If
    End Sub

End Class
