' Stand-in for the maker's VBHelpers of LMWebCreatorKernelRes11 (not to be had): file copy, fitting, window placement and logs.
Namespace Global.LMWebCreatorKernelRes11

    Public Class VBHelpers

        ''' <summary>
        ''' Copies srcFile into the project's folder subFolder (e.g. "Images"); destFile gets the copy's path.
        ''' </summary>
        Public Function CopyFileSrcToDest(owner As Form, kernel As LMHypKernelWrp11.CLMKernel, subFolder As String, srcFile As String, ByRef destFile As String) As Boolean
            Try
                Dim dir As String = IO.Path.Combine(kernel.Project.Folder, subFolder)
                IO.Directory.CreateDirectory(dir)
                destFile = IO.Path.Combine(dir, IO.Path.GetFileName(srcFile.Replace("\"c, IO.Path.DirectorySeparatorChar)))
                If Not String.Equals(IO.Path.GetFullPath(srcFile), IO.Path.GetFullPath(destFile), StringComparison.OrdinalIgnoreCase) Then IO.File.Copy(srcFile, destFile, True)
                Return True
            Catch ex As Exception
                MessageBox.Show(owner, ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The largest rectangle of the source's proportions that fits, centred, in a box of boxW x boxH.
        ''' </summary>
        Public Sub GetBestFitRect(srcW As Integer, srcH As Integer, boxW As Integer, boxH As Integer, ByRef x As Integer, ByRef y As Integer, ByRef w As Integer, ByRef h As Integer)
            Dim scale As Double = Math.Min(boxW / Math.Max(srcW, 1), boxH / Math.Max(srcH, 1))
            w = CInt(srcW * scale)
            h = CInt(srcH * scale)
            x = (boxW - w) \ 2
            y = (boxH - h) \ 2
        End Sub

        Public Shared Sub ForceOnScreen(form As Form)
            Dim area As Rectangle = Screen.FromControl(form).WorkingArea
            form.Size = New Size(Math.Min(form.Width, area.Width), Math.Min(form.Height, area.Height))
            form.Location = New Point(Math.Max(area.Left, Math.Min(form.Left, area.Right - form.Width)), Math.Max(area.Top, Math.Min(form.Top, area.Bottom - form.Height)))
        End Sub

        ''' <summary>
        ''' Replaces texts that are string resource keys ("RES_...") by their localized text, through all child controls.
        ''' </summary>
        Public Shared Sub LMInitControls(controls As Control.ControlCollection, kernel As Object)
            For Each c As Control In controls
                If c.Text.StartsWith("RES_") Then c.Text = If(QuaroTor.AppCtx.ResManString.GetString(c.Text), c.Text)
                LMInitControls(c.Controls, kernel)
            Next
        End Sub

        Public Shared Sub WriteInitLogMessage(msg As String, Optional reset As Boolean = False)
            QuaroTor.AppCtx.WriteInitLogMessage(msg, reset)
        End Sub

        Public Shared Sub WriteLogMessage(logFileName As String, msg As String, Optional reset As Boolean = False)
            QuaroTor.AppCtx.WriteLogMessage(logFileName, msg, reset)
        End Sub

    End Class

End Namespace
