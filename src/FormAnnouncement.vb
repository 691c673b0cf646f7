' Decides whether to ask a remote service for a new announcement, and otherwise replays a stored
' announcement link, then keeps the user's "don't show on startup" choice when the form closes.
' checkNewAnnouncement reads the last-check date from preferences. When a check is due, it builds
' a form-encoded body and starts an asynchronous POST. The request-stream callback writes the body
' and chains to the response callback, which parses the JSON into m_announcement, signals allDone,
' stores today's date and raises ShowAnnouncement. The calling thread blocks on the shared allDone
' event for at most 1500 ms, and booleans are kept in preferences as the strings "True" and
' "False".
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports LitJson
Imports System.Web
Imports LMWebCreatorCommon

Public Class FormAnnouncement
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_preference As LMHypAppWRP11.CLMPreference

    ' Déclaration des clés de registry utilisées pour Announcement
    Public Const STRING_BOOLEAN_TRUE As String = "True"
    Public Const STRING_BOOLEAN_FALSE As String = "False"
    Public Const STRING_DONT_SHOW_ANNOUNCEMENT_ON_STARTUP_REGISTRY As String = "DontShowAnnouncementOnStartup"
    Public Const STRING_ANNOUNCEMENT_LAST_CHECK_DATE_REGISTRY As String = "AnnouncementLastCheckDate"
    Public Const STRING_ANNOUNCEMENT_URL_LINK_REGISTRY As String = "AnnouncementUrlLink"
    ''' <summary>
    ''' Minimum whole days between remote checks; with 1, a check stored yesterday allows a new one
    ''' today, while one stored today does not.
    ''' </summary>
    Public Const NB_DAYS_CHECK_INTERVAL As Integer = 1

    ' Static per request objects we'll need to maintain state.
    Private Class CheckAnnouncementRequestState
        ''' <summary>
        ''' Carries the request and its body from BeginGetRequestStream to the stream callback
        ''' through AsyncState.
        ''' </summary>
        Private mRequest As WebRequest
        Private mPostData As String

        Public Sub New(ByVal request As WebRequest, _
          ByVal postData As String)
            mRequest = request
            mPostData = postData
        End Sub

        Public Property Request() As WebRequest
            Get
                Return mRequest
            End Get
            Set(ByVal Value As WebRequest)
                mRequest = Value
            End Set
        End Property

        Public Property PostData() As String
            Get
                Return mPostData
            End Get
            Set(ByVal Value As String)
                mPostData = Value
            End Set
        End Property
    End Class

    'ManualResetEvent instances signal completion.
    Public Shared allDone As New ManualResetEvent(False)

    ''' <summary>
    ''' Filled only by the response callback; it stays Nothing if the request, the read or the JSON
    ''' parse fails.
    ''' </summary>
    <CLSCompliant(False)>
    Public m_announcement As JsonData

    ' Events done
    Public Event ShowAnnouncement()
    ''' <summary>
    ''' The stored link is passed ByRef, so a handler can change the caller's variable.
    ''' </summary>
    Public Event ShowOldAnnouncement(ByRef linkUrl As String)

    Public Sub New(ByRef kernel As LMHypKernelWrp11.CLMKernel,
                   ByRef preference As LMHypAppWRP11.CLMPreference)

        ' This call is required by the designer.
        InitializeComponent()
        m_kernel = kernel
        m_preference = preference

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Builds the x-www-form-urlencoded body with each value URL-encoded; isdemo is "1" when the
    ''' license is not valid and "0" otherwise, and lastcheckdate is empty on a first check, ending
    ''' the body with "&amp;lastcheckdate=".
    ''' </summary>
    Public Function generateRequestPostData(lastcheckdate As String) As String
        Dim lang As String = ""
        Dim ret As String
        Dim isDemoInt As Integer = 0

        m_kernel.GetAppliactionLanguage(lang)

        Dim productVersion As String = AppCtx.AssemblyVersion.ToString()
        Dim productName As String = AppCtx.ProductName

        If (Not CoreCtx.LicenseIsValid) Then
            isDemoInt = 1
        End If

        ret = "productname=" & HttpUtility.UrlEncode(productName) & "&productversion=" & HttpUtility.UrlEncode(productVersion) & "&productlanguage=" & HttpUtility.UrlEncode(lang) & "&isdemo=" & HttpUtility.UrlEncode(isDemoInt.ToString()) & "&lastcheckdate=" & HttpUtility.UrlEncode(lastcheckdate)
        Return ret
    End Function

    Public Sub checkNewAnnouncement()
        Dim toCheckForAnnouncement As Boolean = False
        Dim todayDate As Date = Date.Today
        Dim oldCheckDate As String = ""

        ' An empty result means no check has been stored yet, which forces a remote check.
        oldCheckDate = m_preference.GetSetting(STRING_ANNOUNCEMENT_LAST_CHECK_DATE_REGISTRY, oldCheckDate)
        Try
            If (oldCheckDate <> "") Then
                ' Vérifie si assez de temps écoulé depuis la dernière vérification
                Dim oldDate As DateTime = DateTime.ParseExact(oldCheckDate, "yyyy-MM-dd", DateTimeFormatInfo.InvariantInfo)
                ' Both dates fall at midnight, so TotalDays is whole: stored "2000-01-01" and
                ' today 2000-01-03 give 2, so a check is made. A future stored date gives a
                ' negative count and no check. An unparsable date throws, the empty Catch leaves
                ' the flag False, and control goes to the stored-link branch.
                Dim nbDaysSinceLastCheck As Integer = CInt(todayDate.Subtract(oldDate).TotalDays)
                If (nbDaysSinceLastCheck >= NB_DAYS_CHECK_INTERVAL) Then
                    toCheckForAnnouncement = True
                End If
            Else
                toCheckForAnnouncement = True
            End If
        Catch
        End Try

        If (toCheckForAnnouncement) Then
            Dim requestContactUs As WebRequest = WebRequest.Create("https://wcapi.vendor.example/latestannouncement")

            ' Set the Method property of the request to POST.
            requestContactUs.Method = "POST"

            ' Set the ContentType property of the WebRequest.
            requestContactUs.ContentType = "application/x-www-form-urlencoded"

            ' Get Request stream Asynchrone
            Dim PostData As String = generateRequestPostData(oldCheckDate)

            Dim requestState As New CheckAnnouncementRequestState(requestContactUs, PostData)

            ' The same value bounds both the request Timeout and the wait below.
            Dim dwTimeOutMs As Integer = 1500

            requestContactUs.Timeout = dwTimeOutMs

            ' Reset first so that a Set left over from an earlier check cannot release the wait at
            ' once.
            allDone.Reset()
            ' The wait below returns after 1500 ms even without a reply; the callbacks may still
            ' finish later and raise ShowAnnouncement after this method has returned.
            requestContactUs.BeginGetRequestStream(New AsyncCallback(AddressOf GetRequestStreamCallBackCheckAnnouncement), requestState)

            ' WaitOne until GetRequestStreamCallBackCheckAnnouncement callback is completed.
            ' includes GetResponseCallbackCheckAnnouncement callback
            allDone.WaitOne(dwTimeOutMs)

        Else
            ' On affiche une annoucement de l'ancien tyope si jamais un est disponible
            Dim requestAnnouncement As String = ""
            ' The default "False" applies when the setting is absent, so the stored link is shown
            ' unless the user opted out.
            Dim isDontShowAgainStartup As String = FormAnnouncement.STRING_BOOLEAN_FALSE

            isDontShowAgainStartup = m_preference.GetSetting(FormAnnouncement.STRING_DONT_SHOW_ANNOUNCEMENT_ON_STARTUP_REGISTRY, isDontShowAgainStartup)

            ' Only the exact string "False" passes; any other stored value suppresses the stored
            ' announcement.
            If (isDontShowAgainStartup = FormAnnouncement.STRING_BOOLEAN_FALSE) Then
                requestAnnouncement = m_preference.GetSetting(STRING_ANNOUNCEMENT_URL_LINK_REGISTRY, "")
                If (requestAnnouncement <> "") Then
                    ' trigger page announcement
                    RaiseEvent ShowOldAnnouncement(requestAnnouncement)
                End If

            End If

        End If
    End Sub

    Public Function fromBooleanToString(ByRef bool As Boolean) As String
        Dim ret As String

        ret = FormAnnouncement.STRING_BOOLEAN_FALSE

        If (bool) Then
            ret = FormAnnouncement.STRING_BOOLEAN_TRUE
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Saves the checkbox state only when it differs from the stored string; for example, an absent
    ''' setting ("") and an unchecked box give "False", which is written. The form is then disposed.
    ''' </summary>
    Private Sub FormAnnouncement_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The setting is saved before the form is released.
        Dim isDontShowAnnouncementOnStartup As String = ""

        isDontShowAnnouncementOnStartup = m_preference.GetSetting(FormAnnouncement.STRING_DONT_SHOW_ANNOUNCEMENT_ON_STARTUP_REGISTRY, isDontShowAnnouncementOnStartup)
        Dim newValue As String = fromBooleanToString(cboxDontShowAgain.Checked)
        If (newValue <> isDontShowAnnouncementOnStartup) Then
            ' Sauvgarde ds le registre
            m_preference.SaveSetting(FormAnnouncement.STRING_DONT_SHOW_ANNOUNCEMENT_ON_STARTUP_REGISTRY, newValue)
        End If
        MyBase.Dispose()
    End Sub

    Private Sub GetRequestStreamCallBackCheckAnnouncement(asynchronousResult As IAsyncResult)
        Try
            ' AsyncState is the state object passed to BeginGetRequestStream in
            ' checkNewAnnouncement.
            Dim requestState As CheckAnnouncementRequestState = CType(asynchronousResult.AsyncState, CheckAnnouncementRequestState)
            Dim request As WebRequest = requestState.Request
            Dim postData As String = requestState.PostData

            '' Write the Data Asynchronously.
            Dim writestream As Stream = request.EndGetRequestStream(asynchronousResult)
            ' The body is already URL-encoded, so its UTF-8 bytes match its characters one for
            ' one.
            Dim byteData() As Byte = Encoding.UTF8.GetBytes(postData)
            Dim count As Integer = byteData.Length

            writestream.Write(byteData, 0, count)

            ' The body must be complete and the stream closed before BeginGetResponse is called.
            writestream.Close()

            ' Start the Asynchronous Operation.
            request.BeginGetResponse(New AsyncCallback(AddressOf GetResponseCallbackCheckAnnouncement), request)
        Catch
        End Try
    End Sub

    Private Sub GetResponseCallbackCheckAnnouncement(asynchronousResult As IAsyncResult)
        Try
            Dim request As HttpWebRequest = CType(asynchronousResult.AsyncState, HttpWebRequest)
            Dim response As HttpWebResponse = CType(request.EndGetResponse(asynchronousResult), HttpWebResponse)

            Dim dataStream As Stream = response.GetResponseStream()
            Dim sr As StreamReader = New StreamReader(dataStream)
            Dim text As String = sr.ReadToEnd()

            ' Close the stream object.
            dataStream.Close()
            sr.Close()

            ' Close the response.
            response.Close()

            ' A parse exception jumps to the Catch and skips the Set, the date save and the event,
            ' so the stored date stays unchanged and the next call checks again.
            m_announcement = LitJson.JsonMapper.ToObject(text)

            ' Set the ManualResetEvent so the main thread can exit.
            allDone.Set()

            Dim todayDate As Date = Date.Today
            ' Written in the same invariant "yyyy-MM-dd" format that checkNewAnnouncement parses
            ' with ParseExact.
            m_preference.SaveSetting(FormAnnouncement.STRING_ANNOUNCEMENT_LAST_CHECK_DATE_REGISTRY, todayDate.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))

            ' Raised on the thread that runs the async callback, not on the thread that called
            ' checkNewAnnouncement.
            RaiseEvent ShowAnnouncement()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the window caption equal to the title of the loaded page.
    ''' </summary>
    Private Sub WebBrowser1_DocumentTitleChanged(sender As Object, e As EventArgs) Handles WebBrowser1.DocumentTitleChanged
        Me.Text = WebBrowser1.Document.Title
    End Sub
End Class
