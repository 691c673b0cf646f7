' Shared helpers for the application. The clipboard check runs on a separate
' single-threaded-apartment thread and blocks until it answers. The purchase URL is built from a
' fixed link plus partner tracking parameters read from the current user's registry. Init logging,
' control setup and keeping forms on screen are handed on unchanged to the same-named helpers in
' LMWebCreatorKernelRes11.VBHelpers. The module also holds toolbar command numbers and kernel32
' declarations for mutexes and INI-file reading.
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11
Imports KernelManageObject
Imports System.Windows.Forms
Imports LitJson
Imports System.Threading
Imports System.Runtime.InteropServices
Imports LMObjectsFactoryCommon

Module VBHelpers

    ''' <summary>
    ''' Text toolbar command numbers run 0 to 19, and no constant takes 11, so the set is not a
    ''' dense range.
    ''' </summary>
    Public Const TTB_PRESET As Integer = 0
    Public Const TTB_BOLD As Integer = 1
    Public Const TTB_ITALIC As Integer = 2
    Public Const TTB_UNDERLINE As Integer = 3
    Public Const TTB_COLOR As Integer = 4
    Public Const TTB_FONT As Integer = 5
    Public Const TTB_FONTSIZE As Integer = 6
    Public Const TTB_BULLET As Integer = 7
    Public Const TTB_BULLETNUM As Integer = 8
    Public Const TTB_ALIGNMENT As Integer = 9
    Public Const TTB_TABULATE As Integer = 10
    Public Const TTB_CUT As Integer = 12
    Public Const TTB_COPY As Integer = 13
    Public Const TTB_PASTE As Integer = 14
    Public Const TTB_UNDO As Integer = 15
    Public Const TTB_DELETE As Integer = 16
    Public Const TTB_SELECTALL As Integer = 17
    Public Const TTB_NEXTLINK As Integer = 18
    Public Const TTB_RESETTEXT As Integer = 19

    Public Enum OpenDocumentOption
        None
        InPlaceUpdate
    End Enum

    Private Const INFINITE As Integer = &HFFFF
    ''' <summary>
    ''' Win32 call that writes the long form of shortPath into longPath, which holds bufSize
    ''' characters. It returns the length copied, the size needed if the buffer is too small, or 0
    ''' on failure.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetLongPathName")>
    Public Function GetLongPathName(ByVal shortPath As String, ByVal longPath As Text.StringBuilder, ByVal bufSize As Integer) As Integer
    End Function
    ''' <summary>
    ''' The mutex functions bind to the ANSI entry points through the A-suffixed aliases, so mutex
    ''' names are marshalled as ANSI strings.
    ''' </summary>
    Private Declare Function CreateMutex Lib "kernel32" Alias "CreateMutexA" (ByVal lpMutexAttributes As Integer, ByVal bInitialOwner As Integer, ByVal lpName As String) As Integer
    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function OpenMutex Lib "kernel32" Alias "OpenMutexA" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal lpName As String) As Integer
    Private Declare Function ReleaseMutex Lib "kernel32" (ByVal hMutex As Integer) As Integer
    ''' <summary>
    ''' The Unicode entry point copies the INI value for the given section and key into
    ''' lpReturnedString, up to nSize characters, or copies lpDefault if the key is absent. It
    ''' returns the number of characters copied.
    ''' </summary>
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Module-wide mutex handle. It starts at 0, meaning no handle is held.
    ''' </summary>
    Private mutex As Integer = 0

    ''' <summary>
    ''' Returns True when the clipboard holds clipboardFormatID or any of the standard formats
    ''' checked below, and False otherwise or on any exception. The caller's thread waits until the
    ''' answer is known.
    ''' </summary>
    Public Function GetClipboardPasteInfo(clipboardFormatID As String) As Boolean

        Dim pasteInfo As Boolean
        ' Checks run in a fixed order, and the first format found returns True at once. The
        ' requested custom format is tried first.
        Dim checkClipboard As Func(Of Boolean) = Function()
                                                     Try

                                                         'Clipboard.GetFormats() DOES NOT WORK !!!!!!!!!!
                                                         'Strangely, if you use a double apostrophe, for the paste link data format,
                                                         'Clipboard.ContainsData may return TRUE whereas you are using a SINGLE apostrophe

                                                         If System.Windows.Forms.Clipboard.ContainsData(clipboardFormatID) Then
                                                             Return True
                                                         End If
                                                         ' These fallbacks mean plain text, files, images,
                                                         ' HTML, RTF or audio all count as pasteable even
                                                         ' when the custom format is absent.
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.Text) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.OemText) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.UnicodeText) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.FileDrop) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.SymbolicLink) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.Bitmap) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.Dib) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.EnhancedMetafile) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.Html) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.MetafilePict) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.Riff) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.Rtf) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.Tiff) Then
                                                             Return True
                                                         End If
                                                         If System.Windows.Forms.Clipboard.ContainsData(System.Windows.Forms.DataFormats.WaveAudio) Then
                                                             Return True
                                                         End If

                                                         ' None of the checked formats is present.
                                                         Return False

                                                     Catch
                                                         ' A clipboard that cannot be read, for example one
                                                         ' held open elsewhere, counts as holding nothing
                                                         ' pasteable.
                                                         Return False
                                                     End Try

                                                 End Function

        Try

            'Clipboard.GetFormats() DOES NOT WORK !!!!!!!!!!

            Dim t As New Thread(New ThreadStart(Sub() pasteInfo = checkClipboard()))
            ' WinForms clipboard calls fail on a multithreaded-apartment thread. The apartment
            ' state must be set before Start.
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ' Join blocks until the lambda has assigned pasteInfo, so the value read next is the
            ' thread's result.
            t.Join()

            Return pasteInfo

        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Hands the string straight to Process.Start with no Try, so a launch failure is raised to the
    ''' caller.
    ''' </summary>
    Public Sub FireURL(url As String)

        Process.Start(url)

    End Sub
    ''' <summary>
    ''' Returns the purchase link, tagged with the partner name stored at install when one is
    ''' present.
    ''' </summary>
    Public Function GetBuyNowUrl() As String

        Dim url As String

        'WEB: United States
        url = links.BuyWC8D

        'Adjust the url if we are installed by a partner

        Dim pp As String
        ' GetValue returns Nothing when the key or the Partner value is missing, which leaves pp
        ' empty for the test below.
        pp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\DALSATIX\Web Creator 8\", "Partner", Nothing)

        ' A blank value or "none" in any letter case keeps the plain link. For example, Partner
        ' "acme" appends "&utm_source=partner&utm_medium=acme", joined with '&' rather than '?'.
        If Not String.IsNullOrWhiteSpace(pp) AndAlso pp.ToLowerInvariant() <> "none" Then
            url = url & "&utm_source=partner&utm_medium=" & pp
        End If

        Return url

    End Function

    Public Sub WriteInitLogMessage(msg As String, Optional reset As Boolean = False)
        ' Passes msg and reset on unchanged. reset defaults to False.
        AppCtx.WriteInitLogMessage(msg, reset)
    End Sub

    Public Sub LMInitControls(controls As Control.ControlCollection, kernel As Object)
        ' The kernel object is passed on untyped, as received.
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(controls, kernel)
    End Sub

    Public Sub ForceOnScreen(form As Form)
        ' Passes the form to the resource library's version, which does the positioning.
        LMWebCreatorKernelRes11.VBHelpers.ForceOnScreen(form)
    End Sub

End Module
