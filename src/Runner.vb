Imports LMWebCreatorCommon

Public Class Runner

    Public Shared Sub InitApplication()

        ' Core and ErrorManager failures go through the same dialog as unhandled ones.
        CoreCtx.SetOnException(AddressOf OnException)
        ErrorManager.ErrorAction = AddressOf OnException
        ' These two calls must run before any window is created, or
        ' SetCompatibleTextRenderingDefault throws.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' Add the event handler for handling UI thread exceptions to the event.
        AddHandler Application.ThreadException, AddressOf Form_UIThreadException

        ' Add the event handler for handling non-UI thread exceptions to the event.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException

        ' Set the unhandled exception mode to force all Windows Forms errors to go through our handler.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
    End Sub

    Public Shared Function OnException(ex As Exception) As DialogResult

        ' Messages naming System.Core or System.Ent are treated as missing .NET components: the
        ' app shows a notice and exits instead of the crash dialog.
        If ex.Message.ToLower().Contains("system.core") OrElse ex.Message.ToLower.Contains("system.ent") Then
            Using form As New FormRequiresDotnet()
                form.ShowDialog()
            End Using
            Application.Exit()
            ' Returning Cancel rather than Abort keeps callers from calling Application.Exit a
            ' second time.
            Return DialogResult.Cancel
        Else
            Using form As New FormUnhandledException(ex)
                Return form.ShowDialog()
            End Using
        End If

    End Function

    Private Shared Sub Form_UIThreadException(ByVal sender As Object, _
                                ByVal t As Threading.ThreadExceptionEventArgs)
        ' Defaults to Cancel so the app keeps running unless the user explicitly picks Abort.
        Dim result As DialogResult = DialogResult.Cancel
        Try

            result = OnException(t.Exception)
        Catch
            Try
                ' The button chosen here is ignored; the Finally block exits in every case.
                MessageBox.Show("Fatal Windows Forms Error", _
                            "Fatal Windows Forms Error", _
                            MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
            Finally
                Application.Exit()
            End Try
        End Try

        ' Exits the program when the user clicks Abort.
        If result = DialogResult.Abort Then
            Application.Exit()
        End If
    End Sub

    ' Handle the non-UI exceptions by showing a dialog box.
    ' NOTE: This exception cannot be kept from terminating the application - it can only
    ' log the event, and inform the user about it.
    Private Shared Sub CurrentDomain_UnhandledException(ByVal sender As Object, _
                               ByVal e As UnhandledExceptionEventArgs)
        Try
            Dim ex As Exception = TryCast(e.ExceptionObject, Exception)
            Dim exStr As String
            If ex IsNot Nothing Then
                exStr = ex.ToString()
            Else
                exStr = "Unhandled non-Exception object: " & If(e.ExceptionObject Is Nothing, "<null>", e.ExceptionObject.GetType().FullName) & vbCrLf & If(e.ExceptionObject Is Nothing, "", e.ExceptionObject.ToString())
            End If

            ' Always try to write to the init log (best-effort; never fail here)
            Try
                AppCtx.WriteInitLogMessage("[UnhandledException] IsTerminating=" & e.IsTerminating.ToString(), False)
                AppCtx.WriteInitLogMessage(exStr, False)
            Catch
                ' Ignore any failure to write to the log file
            End Try

            ' Attempt to write to the event log but don't let failures mask UI feedback
            Try
                Dim sMsg As String = "An application error occurred. Please contact the adminstrator with the following information:" & vbLf & vbLf
                ' Creating an event source needs administrator rights; the Catch below absorbs
                ' that failure.
                If Not EventLog.SourceExists("ThreadException") Then
                    EventLog.CreateEventSource("ThreadException", "Application")
                End If

                Using myLog As New EventLog()
                    myLog.Source = "ThreadException"
                    sMsg = sMsg & exStr
                    myLog.WriteEntry(sMsg)
                End Using
            Catch
                ' Ignore event log write failures (permission or source issues)
            End Try

            ' Show a UI dialog when possible to give immediate feedback to the user.
            If ex IsNot Nothing Then
                ' Exception objects that are not an Exception only reach the logs and get no
                ' dialog.
                OnException(ex)
            End If

        Catch exc As Exception
            Try
                MessageBox.Show("Fatal Non-UI Error. Could not write the error to the event log. Reason: " & exc.Message, "Fatal Non-UI Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Finally
                Application.Exit()
            End Try
        End Try
    End Sub
End Class
