' Stand-in for the maker's FTP library LMFTP (not to be had): the uploader copies the project's generated web folder to a local folder as its server; the mobile info dialog shows a link.
Namespace Global.LMFTP

    Public Class LMUploader
        Private Const TargetSetting As String = "UploadFolder"

        Public Sub UploadSite(formApp As Form, kernel As LMHypKernelWrp11.CLMKernel, project As LMHypKernelWrp11.CLMProject, allowed As Boolean)
            If Not allowed Then Return
            Dim preference = LMWebCreatorCommon.Context.AppCtx.Preference
            Dim target As New TextBox With {.Left = 12, .Top = 32, .Width = 190, .Text = preference.GetSetting(TargetSetting, "")}
            Dim browse As New Button With {.Text = "Browse...", .Left = 205, .Top = 31}
            AddHandler browse.Click, Sub()
                                         Using dlg As New FolderBrowserDialog With {.SelectedPath = target.Text}
                                             If dlg.ShowDialog() = DialogResult.OK Then target.Text = dlg.SelectedPath
                                         End Using
                                     End Sub
            Using form As New Form
                LMWebCreatorPageRes11.SmallForm.Build(form, "Upload", 100, New Label With {.Text = "Server folder", .Left = 12, .Top = 10, .AutoSize = True}, target, browse)
                If form.ShowDialog(formApp) <> DialogResult.OK OrElse target.Text = "" Then Return
            End Using
            preference.SaveSetting(TargetSetting, target.Text)
            If Not IO.Directory.Exists(kernel.WebPath) Then kernel.GenerateSite()
            Dim count As Integer = 0
            For Each f In IO.Directory.GetFiles(kernel.WebPath, "*", IO.SearchOption.AllDirectories)
                Dim dest As String = IO.Path.Combine(target.Text, f.Substring(kernel.WebPath.Length).TrimStart(IO.Path.DirectorySeparatorChar))
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(dest))
                IO.File.Copy(f, dest, True)
                count += 1
            Next
            MessageBox.Show(formApp, count & " files copied to " & target.Text, "Upload")
        End Sub
    End Class

    Public Class FormMobileInfo
        Inherits Form

        Public Sub New(url As String)
            Dim link As New LinkLabel With {.Text = url, .Left = 12, .Top = 40, .Width = 268}
            AddHandler link.LinkClicked, Sub() Process.Start(url)
            LMWebCreatorPageRes11.SmallForm.Build(Me, "Desktop edition", 110, New Label With {.Text = "This feature belongs to the desktop edition.", .Left = 12, .Top = 12, .Width = 268}, link)
        End Sub
    End Class

End Namespace
