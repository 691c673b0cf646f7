' Save as / convert: BackupManager copies a project's folder and renames its main file.
' In the app's collection: its Form, when it is the first control of the run, would bind Windows Forms' posting
' (BackgroundWorker completions) to this test thread, which never reads them.
<Collection(AppCollection.Name)>
Public Class BackupManagerTests
    <Fact>
    Public Sub SaveAsCopiesFolderAndRenamesMainFile()
        Dim root As String = Path.Combine(Path.GetTempPath(), "qt_backup_" & Guid.NewGuid().ToString("N"))
        Dim src As String = Path.Combine(root, "site")
        Directory.CreateDirectory(Path.Combine(src, "pages"))
        File.WriteAllText(Path.Combine(src, "projet.lwc"), "project")
        File.WriteAllText(Path.Combine(src, "pages", "index.pag"), "page")
        Dim dest As String = Path.Combine(root, "copy", "renamed.lwc")
        Try
            Using owner As New System.Windows.Forms.Form()
                Dim ok As Boolean = New QuaroTor.BackupManager(owner).SaveAs(Path.Combine(src, "projet.lwc"), dest)
                Assert.True(ok)
            End Using
            Assert.Equal("project", File.ReadAllText(dest))
            Assert.False(File.Exists(Path.Combine(root, "copy", "projet.lwc")))
            Assert.Equal("page", File.ReadAllText(Path.Combine(root, "copy", "pages", "index.pag")))
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub
End Class
