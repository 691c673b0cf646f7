' Checks a web service for a newer version at startup unless a stored preference turns the check
' off, and raises ShowUpdate when the JSON reply's success value is true. checkNewUpdate starts an
' asynchronous request. RespCallback opens the response stream, and ReadCallBack chains 1024-byte
' reads, decoding UTF-8 into the shared RequestState until the stream ends, then parses the reply
' into the array field. WriteUpdateFromFormApp reads link and version from that field, so it
' depends on a parsed reply. It fills the download dialog, saves the dont-check choice and opens
' the link if accepted. OpenBrowserUpdate shows the update page in this form's browser instead.
Imports System.IO
Imports System.Net
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json

Public Class FormUpdateService
    ''' <summary>
    ''' Preferences are stored as these exact strings, and the comparisons below are exact and
    ''' case-sensitive.
    ''' </summary>
    Public Const STRING_BOOLEAN_TRUE As String = "True"
    Public Const STRING_BOOLEAN_FALSE As String = "False"

    Public Const STRING_DONT_CHECK_UPDATE_ON_STARTUP_REGISTRY As String = "DontCheckUpdateOnStartup"

    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_preference As LMHypAppWRP11.CLMPreference

    Private downloadForm As FormAskDownloadUpdate

    ''' <summary>
    ''' Carries one request's state from RespCallback through every ReadCallBack call.
    ''' </summary>
    Class RequestState
        ' Stores the reading service request info  
        Public RequestData As StringBuilder
        Public BufferRead As Byte()
        Public Request As HttpWebRequest
        Public ResponseStream As Stream
        ''' <summary>
        ''' One decoder per request keeps the bytes of a UTF-8 character that is split across two
        ''' reads, so the character decodes whole on the next read.
        ''' </summary>
        Public StreamDecode As Decoder = Encoding.UTF8.GetDecoder

        Public Sub New()
            RequestData = New StringBuilder("")
            ' New Byte(1024) holds 1025 bytes because 1024 is the upper bound, and each read asks
            ' for at most 1024.
            BufferRead = New Byte(1024) {}
            Request = Nothing
            ResponseStream = Nothing
        End Sub

    End Class

    ''' <summary>
    ''' Shared by all instances, and set only after a reply has been fully read and its stream
    ''' closed.
    ''' </summary>
    Public Shared allDone As New ManualResetEvent(False)


    Public Event ShowUpdate()

    ''' <summary>
    ''' Holds the parsed reply from ReadCallBack until WriteUpdateFromFormApp uses and clears it.
    ''' </summary>
    Private array As Dictionary(Of String, String)

    <CLSCompliant(False)>
    Public Sub New(ByRef kernel As LMHypKernelWrp11.CLMKernel, ByRef preference As LMHypAppWRP11.CLMPreference)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_kernel = kernel
        m_preference = preference
        downloadForm = New FormAskDownloadUpdate()
    End Sub

    Public Sub checkNewUpdate()
        Dim value As String = STRING_BOOLEAN_FALSE
        Dim dontCheckUpdate As Boolean = False


        ' The preference name and a default of "False" are passed in, and the result replaces
        ' value.
        value = m_preference.GetSetting(STRING_DONT_CHECK_UPDATE_ON_STARTUP_REGISTRY, value)

        ' Only an exact "False" runs the check, so "True" or any other stored text skips it.
        If value = STRING_BOOLEAN_FALSE Then
            Dim batch As String = KernelCtx.Licence.GetBatchNumber.ToString

            Dim vers As String = AppCtx.AssemblyVersion.ToString

            ' After the fixed prefix is removed, all spaces go, so a name like "Image Tool"
            ' becomes "ImageTool" in the URL path.
            Dim productName As String = AppCtx.ProductName.Replace("DALSATIX ", "")
            productName = productName.Replace(" ", "")

            Dim url As String = "https://updates.example/update/" + productName + "/check-available?batch=" + batch + "&currentVersion=" + vers

            Dim res As String = LMWebCreatorKernelRes11.WebRequestHelper.GetRequest(url)
            ' A second request to the same URL, and its reply is the one that drives ShowUpdate.
            Dim Request As HttpWebRequest = HttpWebRequest.Create(New Uri(url))


            Dim myRead As RequestState = New RequestState
            myRead.Request = Request

            ' Start the Asynchronous read request.  
            Request.BeginGetResponse(AddressOf RespCallback, myRead)

        End If

    End Sub

    Private Sub ReadCallBack(ByVal asyncResult As IAsyncResult)

        Dim myRead As RequestState = DirectCast(asyncResult.AsyncState, RequestState)
        Dim responseStream As Stream = myRead.ResponseStream
        ' EndRead returns 0 at the end of the stream, which ends the chain of reads.
        Dim read As Integer = responseStream.EndRead(asyncResult)

        If (read > 0) Then
            Dim charBuffer As Char() = New [Char](1024) {}
            ' The decoder may hold back the trailing bytes of an incomplete character, so len can
            ' be smaller than read.
            Dim len As Integer = myRead.StreamDecode.GetChars(myRead.BufferRead, 0, read, charBuffer, 0)
            Dim str As String = New [String](charBuffer, 0, len)
            myRead.RequestData.Append(str)
            responseStream.BeginRead(myRead.BufferRead, 0, 1024, AddressOf ReadCallBack, myRead)
        Else
            ' A body of zero or one character is not parsed, but the stream is still closed and
            ' allDone is set.
            If (myRead.RequestData.Length > 1) Then
                Dim stringContent As String
                stringContent = myRead.RequestData.ToString()

                Try
                    ' The reply must be a flat JSON object. Nested objects or arrays throw, and
                    ' the empty Catch swallows the error.
                    array = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(stringContent)
                    If array IsNot Nothing Then

                        ' Requires a "success" key whose value CBool accepts, such as "True", "False"
                        ' or a number; otherwise the reply is ignored.
                        If CBool(array.Item("success")) Then

                            ' Raised on the thread that runs this callback, which is not
                            ' necessarily the UI thread.
                            RaiseEvent ShowUpdate()

                        End If
                    Else
                        Return
                    End If
                Catch
                End Try
            End If

            responseStream.Close()
            allDone.Set()
        End If

        Return
    End Sub

    Public Sub UpdateAccepted()
        Dim prc As New Process
        Dim downloadUri As Uri = Nothing
        If Uri.TryCreate(downloadForm.Link, UriKind.Absolute, downloadUri) AndAlso
           (downloadUri.Scheme = Uri.UriSchemeHttps OrElse downloadUri.Scheme = Uri.UriSchemeHttp) Then
            Process.Start(downloadUri.AbsoluteUri)
        End If
    End Sub

    Public Sub WriteUpdateFromFormApp()

        Dim currentLanguage As String = "en"
        m_kernel.GetAppliactionLanguage(currentLanguage)
        Dim vers As String = AppCtx.AssemblyVersion.ToString
        Dim productName As String = AppCtx.ProductName.Replace("DALSATIX ", "")
        productName = productName.Replace(" ", "")
        ' Throws KeyNotFoundException if the reply has no "link" or "version" key.
        downloadForm.Link = array.Item("link")
        downloadForm.Version = array.Item("version")
        downloadForm.Text = downloadForm.Text + " - " + downloadForm.Version

        downloadForm.DetailsLink = "https://updates.example/update/" + productName + "/details?_locale=" + currentLanguage

        ' Modal over the main form. Only YesButton returns Yes.
        Dim ret As DialogResult = downloadForm.ShowDialog(KernelCtx.FormApp)

        ' The checkbox choice is saved whichever way the dialog closed.
        UpdateRegistryValue(downloadForm.cboxDontCheckUpdate.Checked)

        If ret = Windows.Forms.DialogResult.Yes Then
            UpdateAccepted()

        End If
        ' Empties the reply so its link and version are not reused.
        array.Clear()

    End Sub

    Private Sub RespCallback(ByVal ar As IAsyncResult)
        Try
            Dim myRead As RequestState = DirectCast(ar.AsyncState, RequestState)
            ' EndGetResponse throws WebException on a network failure or an error status. It is
            ' caught and dropped, so no event is raised and allDone is not set.
            Dim responseStream As Stream = (CType(myRead.Request.EndGetResponse(ar), HttpWebResponse)).GetResponseStream()
            myRead.ResponseStream = responseStream

            responseStream.BeginRead(myRead.BufferRead, 0, 1024, AddressOf ReadCallBack, myRead)
        Catch e As WebException

        Catch
        End Try

        Return
    End Sub

    Public Sub OpenBrowserUpdate()

        Dim currentLanguage As String = "en"
        m_kernel.GetAppliactionLanguage(currentLanguage)

        Dim batch As String = KernelCtx.Licence.GetBatchNumber.ToString

        Dim vers As String = AppCtx.AssemblyVersion.ToString

        Dim productName As String = AppCtx.ProductName.Replace("DALSATIX ", "")
        productName = productName.Replace(" ", "")

        Dim url As String = "https://updates.example/update/" + productName + "?batch=" + batch + "&currentVersion=" + vers + "&_locale=" + currentLanguage

        Me.UpdateServiceWebBrowser.Navigate(New Uri(url))

        Dim value As String = STRING_BOOLEAN_FALSE
        Dim dontCheckUpdate As Boolean = False


        value = m_preference.GetSetting(STRING_DONT_CHECK_UPDATE_ON_STARTUP_REGISTRY, value)

        ' The box is checked only when the stored value is exactly "True".
        Me.cboxDontCheckUpdate.Checked = (value = STRING_BOOLEAN_TRUE)

        ' Modal. Closing the form triggers FormClosed, which saves the checkbox.
        Me.ShowDialog(KernelCtx.FormApp)


    End Sub

    Private Sub UpdateRegistryValue(dontCheckUpdate As Boolean)
        Dim preferenceValue As String = ""
        preferenceValue = m_preference.GetSetting(STRING_DONT_CHECK_UPDATE_ON_STARTUP_REGISTRY, preferenceValue)

        Dim sDontCheckUpdate As String = fromBooleanToString(dontCheckUpdate)

        ' Writes only on a change. For example, stored "True" and unchecked saves "False". The
        ' empty default means a missing setting is always written.
        If (sDontCheckUpdate <> preferenceValue) Then
            m_preference.SaveSetting(STRING_DONT_CHECK_UPDATE_ON_STARTUP_REGISTRY, sDontCheckUpdate)
        End If

    End Sub

    Private Function fromBooleanToString(ByRef bool As Boolean) As String
        Dim ret As String = STRING_BOOLEAN_FALSE
        If bool Then
            ret = STRING_BOOLEAN_TRUE
        End If

        Return ret
    End Function


    Private Sub FormUpdateService_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        UpdateRegistryValue(Me.cboxDontCheckUpdate.Checked)
        ' The form is disposed after every close, so this instance cannot be shown again.
        Me.Dispose()

    End Sub
End Class
