' Sends a crash report as soon as an instance is created: the constructor loads resource managers,
' then collects the error text, a licence identifier, product name, version and language, seconds
' since start and the log messages into a request and passes it to an ApiClient. A nested class
' pairs a web request with the text to post.
Imports LMWebCreatorCommon.CoreCtx
Imports System.Net
Imports System.Threading
Imports LMHypAppWRP11
Imports System.Resources
Imports LMWebCreatorKernelRes11

Public Class CrashReport

    Public Sub New(ByVal errorDescription As String)

        InitRes()
        SendCrashReport(errorDescription)
    End Sub


    Private Sub InitRes()
        Dim rmStringsDef As New ResourceManager("QuaroTor.strings", MyClass.GetType.Assembly)

        Dim rmWcStringsDefProApp As New ResourceManager("QuaroTor.webcreator", MyClass.GetType.Assembly)

        Dim rmStringsProApp As New ResourceManager("QuaroTor.strings", MyClass.GetType.Assembly)

        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            Dim rmWcStringsProApp As New ResourceManager("QuaroTor.mobilecreator", MyClass.GetType.Assembly)
        Else
            Dim rmWcStringsProApp As New ResourceManager("QuaroTor.webcreator", MyClass.GetType.Assembly)
        End If

    End Sub

    Private Sub SendCrashReport(ByVal errorDescription As String)
        ' Any exception while building or sending the report is swallowed, so report failures do
        ' not propagate to the caller.
        Try
            ' Kept when no kernel instance exists; with a valid licence it becomes the serial
            ' number, otherwise "Demo-" plus the batch number, and a missing licence object yields
            ' Nothing or just "Demo-".
            Dim serialNumber As String = "Not initialized"
            Dim logMessages As String = AppCtx.GetLogMessages

            If KernelCtx.HasInstance Then
                If LicenseIsValid Then
                    serialNumber = KernelCtx.OptionalLicense?.GetSerialNumber()
                Else
                    serialNumber = "Demo-" & KernelCtx.OptionalLicense?.GetBatchNumber()
                End If
            End If

            Dim now As Date = Date.Now
            ' Zero when no start time was recorded.
            Dim timeDiff = If(AppCtx.StartTime.HasValue, now.Subtract(AppCtx.StartTime.Value), TimeSpan.Zero)
            Dim request As NewCrashReportRequest = New NewCrashReportRequest With {
                .SerialNumber = serialNumber,
                .ErrorDescription = errorDescription,
                .ProductVersion = AppCtx.ProductVersion,
                .ProductLanguage = AppCtx.Lang,
                .ProductName = AppCtx.ProductName,
                .SecondsUsedFor = timeDiff.TotalSeconds,
                .LogText = logMessages
            }

            Dim apiClient As ApiClient = New ApiClient()
            apiClient.SendCrashReport(request)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shared by all instances and created unsignaled.
    ''' </summary>
    Public Shared allDone As New ManualResetEvent(False)

    ''' <summary>
    ''' Holds a WebRequest together with the string to post, both replaceable after construction.
    ''' </summary>
    Private Class CrashReportRequestState

        Public Sub New(ByVal request As WebRequest, ByVal postData As String)
            mRequest = request
            mPostData = postData
        End Sub

        Private mRequest As WebRequest

        Public Property Request As WebRequest
            Get
                Return mRequest
            End Get
            Set(ByVal value As WebRequest)
                mRequest = value
            End Set
        End Property

        Private mPostData As String

        Public Property PostData As String
            Get
                Return mPostData
            End Get
            Set(ByVal value As String)
                mPostData = value
            End Set
        End Property
    End Class
End Class
