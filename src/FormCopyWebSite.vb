' Copies the kernel's web site into a new folder under a chosen destination, showing progress in a
' modal dialog. On first activation the form creates a file processor from the kernel, takes the
' folder file count as the total, then mounts the file list, while the processor's events adjust
' the total and progress label. The copy loop then walks the mounted list and ends with OK, or
' stops early when Cancel sets the exit flag.
Imports LMWebCreatorKernelRes11
Imports LMHypKernelWrp11
Imports LMWebCreatorCommon

Public Class FormCopyWebSite

    Dim m_max As Integer = 0
    Dim m_current As Integer = 0
    Dim m_mustexit As Boolean = False
    Dim m_kernel As CLMKernel
    Dim m_init As Boolean = False
    Dim m_pathdest As String

    Friend WithEvents m_cpwf As ClassProcessWebFiles

    Sub New(ByVal kernel As CLMKernel, ByVal pathdest As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        m_pathdest = pathdest
        m_kernel = kernel
        If CoreCtx.IsMobile Then
            Dim fi As New System.IO.FileInfo(Application.ExecutablePath)
            Me.Icon = New System.Drawing.Icon(fi.Directory.FullName + "\mobile.ico")
        End If
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Private Sub mcpwf_DiskFileFoundedEvent(file As String) Handles m_cpwf.DiskFileFoundedEvent

        m_current += 1
        Me.LabelPrcnt.Text = Format(m_current / m_max * 100, "0") + " %"
        ' Shows only the part after the last backslash, e.g. "C:\site\img\a.png" becomes "a.png".
        Dim pos = InStrRev(file, "\")
        If pos > 0 Then
            Me.LabelFile.Text = Mid(file, pos + 1)
        Else
            Me.LabelFile.Text = file
        End If

    End Sub

    Private Sub mcpwf_FileUseAddToListEvent() Handles m_cpwf.FileUseAddToListEvent

        m_max += 1

    End Sub

    Private Sub Process()


        m_cpwf = New ClassProcessWebFiles(m_kernel)
        Dim max As Integer = m_cpwf.CountFilesinFolders()
        m_max = max
        m_cpwf.MountList()
        If Not m_mustexit Then
            LabelRead.Visible = False
            LabelCopy.Visible = True
            Dim delta As New ComDelta()
            Dim oldwebpath = m_kernel.WebPath
            ' For a destination of "D:\out" and a name of "site", files go under "D:\out\site\".
            Dim newebpath = m_pathdest + "\" + delta.GetWebPathName() + "\"
            For Each f As String In m_cpwf.m_cfiles
                ' Pumps messages so a Cancel click can set the flag checked on the next line.
                Application.DoEvents()
                If m_mustexit Then Return
                ' Taken before the increment, so it reflects files already done.
                Dim prct As Integer = Int(m_current / m_max * 100)
                m_current += 1
                Me.LabelPrcnt.Text = Format(prct, "0") + " %"
                If LabelPrcnt.Text = "100 %" Then prct = 0
                Dim pos = InStrRev(f, "\")
                If pos > 0 Then
                    Me.LabelFile.Text = Mid(f, pos + 1)
                Else
                    Me.LabelFile.Text = f
                End If
                ' Resolving each entry against both roots keeps the relative layout identical.
                Dim fsource = PathUtilities.FileToAbsolutePath(oldwebpath, f)
                Dim fdest = PathUtilities.FileToAbsolutePath(newebpath, f)
                Try
                    Dim fi As New System.IO.FileInfo(fdest)
                    ' Creates missing parent folders. A failure is reported and the loop goes on.
                    fi.Directory.Create()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                Try
                    ' Overwrites existing files. Errors are shown per file without stopping the
                    ' copy.
                    IO.File.Copy(fsource, fdest, True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Next
            LabelPrcnt.Text = "100 %"
            LabelFile.Text = ""
            DialogResult = DialogResult.OK
        End If


    End Sub

    Private Sub FormCopyWebSite_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' Activated fires each time the form regains focus, so this guard runs the copy only once.
        If m_init = False Then
            m_init = True
            Process()
        End If

    End Sub

    Private Sub ButCancel_Click(sender As Object, e As EventArgs) Handles ButCancel.Click

        m_mustexit = True
        ' Setting DialogResult closes the modal form.
        DialogResult = DialogResult.Cancel

    End Sub
End Class
