' Stand-in for the web service clients of the maker's LMWebCreatorKernelRes11 library (not to be had): the activation, client look-up, crash-report and sign-in services always refuse; WebRequestHelper does a plain HTTP GET.
Imports System.Net.Http

Namespace Global.LMWebCreatorKernelRes11

    Public Class ApiClient
        Public Function CheckOk() As Task(Of Boolean)
            Return Task.FromResult(False)
        End Function

        Public Function GetClientBySerialAndEmail(serial As String, email As String) As Task(Of GetClientBySerialAndEmailResponse)
            Return Task.FromResult(Of GetClientBySerialAndEmailResponse)(Nothing)
        End Function

        Public Function ActivateWebCreatorRequest(lang As String, idClient As Integer, firstName As String, lastName As String, email As String, key As String, akey As String, code As String, company As String, address1 As String, address2 As String, city As String, zip As String, state As String, country As String, optIn As Boolean, phone As String, fax As String) As Task(Of ApiResult(Of String))
            Return Task.FromResult(New ApiResult(Of String) With {.IsSuccess = False, .StatusCode = Net.HttpStatusCode.Forbidden, .ErrorMessage = "AR_REFUSED"})
        End Function

        Public Shared Sub SendCrashReport(request As NewCrashReportRequest)
            IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetTempPath(), "QuaroTor-crash.log"),
                String.Join(vbCrLf, Date.Now.ToString("s"), request.ProductName, request.ProductVersion, request.ProductLanguage, request.SerialNumber, request.SecondsUsedFor.ToString(), request.ErrorDescription, request.LogText, ""))
        End Sub
    End Class

    Public Class ApiResult(Of T)
        Public Property IsSuccess As Boolean
        Public Property StatusCode As Net.HttpStatusCode
        Public Property ErrorMessage As String
        Public Property Result As T
    End Class

    Public Class GetClientBySerialAndEmailResponse
        Public Property IDClient As Integer?
        Public Property Activationkey As String
        Public Property FName As String
        Public Property LName As String
        Public Property Company As String
        Public Property Address1 As String
        Public Property Address2 As String
        Public Property City As String
        Public Property State As String
        Public Property Zip As String
        Public Property Country As String
        Public Property Phone As String
        Public Property Fax As String
        Public Property OptIn As Boolean
    End Class

    Public Class NewCrashReportRequest
        Public Property SerialNumber As String
        Public Property ErrorDescription As String
        Public Property ProductVersion As String
        Public Property ProductLanguage As String
        Public Property ProductName As String
        Public Property SecondsUsedFor As Double
        Public Property LogText As String
    End Class

    Public Class WebRequestHelper
        Public Shared Function GetRequest(url As String) As String
            Using client As New HttpClient()
                Using response As HttpResponseMessage = client.GetAsync(url).GetAwaiter().GetResult()
                    response.EnsureSuccessStatusCode()
                    Return response.Content.ReadAsStringAsync().GetAwaiter().GetResult()
                End Using
            End Using
        End Function
    End Class

    Public Class WebServicesManager
        Private m_kernel As LMHypKernelWrp11.CLMKernel

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel)
            m_kernel = kernel
        End Sub

        Public Function Login(user As String, password As String) As Boolean
            Return False
        End Function

        Public Sub TransferDemoAccount()
        End Sub
    End Class

    Public Class WebServiceLoginForm
        Inherits Form

        Private m_manager As WebServicesManager
        Private m_user As New TextBox With {.Left = 100, .Top = 12, .Width = 180}
        Private m_password As New TextBox With {.Left = 100, .Top = 42, .Width = 180, .UseSystemPasswordChar = True}

        Public Sub New(manager As WebServicesManager)
            m_manager = manager
            Text = "Web services"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(300, 110)
            Dim login As New Button With {.Text = "Log in", .Left = 124, .Top = 75}
            Dim cancel As New Button With {.Text = "Cancel", .Left = 205, .Top = 75, .DialogResult = DialogResult.Cancel}
            AddHandler login.Click, AddressOf Login_Click
            Controls.AddRange(New Control() {New Label With {.Text = "User", .Left = 12, .Top = 15}, m_user,
                                             New Label With {.Text = "Password", .Left = 12, .Top = 45}, m_password, login, cancel})
            AcceptButton = login
            CancelButton = cancel
        End Sub

        Private Sub Login_Click(sender As Object, e As EventArgs)
            If m_manager.Login(m_user.Text, m_password.Text) Then
                DialogResult = DialogResult.OK
            Else
                MessageBox.Show(Me, "The sign-in service refused the log-in.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Sub
    End Class

End Namespace
