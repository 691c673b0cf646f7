' Declares the main application form's fields: WithEvents ribbon and navigation controls, a
' loading panel with label and progress bar, printing components, an autosave timer,
' docking-manager content, and shared mode and guard flags. It also declares Win32 message and key
' constants, plus native imports for INI-file access, icon extraction, window z-order and focus,
' synthetic mouse input, cursors and screen pixel reads. The form implements IFormWithLoading.
Imports System.Diagnostics
Imports LMWebCreatorCommon.Application
Imports System.Collections.ObjectModel
Imports LMWebCreatorCommon.Forms
Imports Elegant.Ui
Imports LMWebCreatorCommon.Undo
Imports LMWebCreatorPalette.Utils.Undo
Imports System.Runtime.InteropServices
Imports LMWebCreatorPalette.Utils
Imports System.Drawing.Printing
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<CLSCompliant(False)>
Partial Public Class FormApp
	Inherits System.Windows.Forms.Form
	Implements IFormWithLoading

	''' <summary>
	''' WithEvents lets handler methods bind to these controls through Handles clauses; assigning a
	''' new instance to a field moves those bindings to the new object.
	''' </summary>
	Private WithEvents NavigationBarGroupDeprecated As NavigationBarGroup
	Private WithEvents NavigationBarGroupItemsContainerDeprecated As NavigationBarGroupItemsContainer
	Private WithEvents ribObjFormDeprecated As NavigationBarItem
	Private WithEvents ribObjFormFieldDeprecated As NavigationBarItem
	Private WithEvents ribObjGalleryDeprecated As NavigationBarItem
	Private WithEvents ribObjBlogDeprecated As NavigationBarItem
	Private WithEvents ribObjMenuDeprecated As NavigationBarItem
	Private WithEvents ribObjDiaporama As NavigationBarItem
	Private WithEvents ribObjFacebook As NavigationBarItem
	Private WithEvents ribObjTwitter As NavigationBarItem
	Private WithEvents ribObjYoutube As NavigationBarItem
	Private WithEvents ribObjCloudElement As NavigationBarItem
	Private WithEvents ribObjButtonOld As NavigationBarItem
	Private WithEvents ribSelectionNestingModeActive As ToggleButton
	Private WithEvents ribObjCalendarDeprecated As NavigationBarItem
	Private WithEvents ribWebMinify As Elegant.Ui.Button
	Private WithEvents RibbonGroup23 As RibbonGroup
	Private WithEvents ribTextAlignLeft As ToggleButton
	Private WithEvents ribTextAlignCenter As ToggleButton
	Private WithEvents ribTextAlignRight As ToggleButton
	Private WithEvents ribTextAlignJustify As ToggleButton
	Private WithEvents ribBulletGroup As RibbonGroup
	Private WithEvents ribTextBullet As ToggleButton
	Private WithEvents ribTextNumbered As ToggleButton
	Private WithEvents RibbonGroup33 As RibbonGroup
	Private WithEvents ribTextIndentLeft As Elegant.Ui.Button
	Private WithEvents ribTextIndentRight As Elegant.Ui.Button
	Private WithEvents RibbonGroupDimensionsAuto As RibbonGroup
	Private WithEvents ribDimensionsFullWidth As ToggleButton
	Private WithEvents ribDimensionsAutoHeight As ToggleButton
	''' <summary>
	''' These three controls make up the loading display for the IFormWithLoading contract.
	''' </summary>
	Private WithEvents panelLoading As System.Windows.Forms.Panel
	Private WithEvents LoadingLabel As System.Windows.Forms.Label
	Private WithEvents LoadingProgress As System.Windows.Forms.ProgressBar
	Private WithEvents PrintDocument1 As PrintDocument
	Private WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
	Friend WithEvents RibbonGroupContentAlignment As Elegant.Ui.RibbonGroup
	Friend WithEvents ribContentAlignmentNone As Elegant.Ui.ToggleButton
	Friend WithEvents ribContentAlignmentCenter As Elegant.Ui.ToggleButton
	Friend WithEvents ribContentAlignmentLeft As Elegant.Ui.ToggleButton
	Friend WithEvents ribContentAlignmentRight As Elegant.Ui.ToggleButton
	Friend WithEvents Panel7 As Elegant.Ui.Panel
	Friend WithEvents Label17 As Elegant.Ui.Label
	Friend WithEvents ribHeight As Elegant.Ui.NumericUpDown
	Friend WithEvents ribWidth As Elegant.Ui.NumericUpDown
	Friend WithEvents Label13 As Elegant.Ui.Label
	Friend WithEvents ButDeviceDetection2 As Elegant.Ui.Button
	Friend WithEvents Separator11 As Elegant.Ui.Separator
	Friend WithEvents ribParentAlignmentLabel As Elegant.Ui.Label
	Friend WithEvents RibbonGroup1 As Elegant.Ui.RibbonGroup
	Friend WithEvents ribMCRegenerate As Elegant.Ui.Button
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Label14 As Elegant.Ui.Label
	Friend WithEvents ribRelativeAlignmentCenter As Elegant.Ui.ToggleButton
	Friend WithEvents Panel8 As Elegant.Ui.Panel
	''' <summary>
	''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
	''' without marshaling.
	''' </summary>
	Friend WithEvents timerAutosave As System.Windows.Forms.Timer


	''' <summary>
	''' Standard Windows virtual-key codes for the arrow keys; left, up, right and down run
	''' consecutively from &amp;H25 to &amp;H28, so a single range test covers all four.
	''' </summary>
	Const VK_LEFT = &H25

	Const VK_UP = &H26
	Const VK_RIGHT = &H27
	Const VK_DOWN = &H28
	''' <summary>
	''' WM_COPYDATA is the Windows message for handing a data block from another process to this
	''' window.
	''' </summary>
	Const WM_COPYDATA = &H4A
	''' <summary>
	''' Given in decimal: 260 is &amp;H104 and 261 is &amp;H105, the messages Windows sends for keys
	''' pressed with Alt held or for F10.
	''' </summary>
	Const WM_SYSKEYDOWN = 260
	Const WM_SYSKEYUP = 261
	''' <summary>
	''' Middle mouse button press and release messages.
	''' </summary>
	Const WM_MBUTTONDOWN = &H207
	Const WM_MBUTTONUP = &H208
	''' <summary>
	''' Passed to SetWindowPos, HWND_NOTOPMOST together with SWP_NOSIZE Or SWP_NOMOVE (1 Or 2 = 3)
	''' changes only the z-order and keeps the window's size and position.
	''' </summary>
	Const HWND_NOTOPMOST As Integer = -2
	Const SWP_NOSIZE As Integer = &H1
	Const SWP_NOMOVE As Integer = &H2

	''' <summary>
	''' For SendInput, an input type of 0 marks a mouse record, and MOUSEEVENTF_LEFTDOWN (&amp;H2)
	''' in its flags presses the left button.
	''' </summary>
	Const INPUT_MOUSE As Integer = 0
	Const MOUSEEVENTF_LEFTDOWN As Integer = &H2
	Friend InIdle As Boolean
	''' <summary>
	''' StartNew begins timing at once, so when the field initializer runs, elapsed time counts from
	''' construction of the form instance.
	''' </summary>
	Private ReadOnly m_idleUpdateStopwatch As Stopwatch = Stopwatch.StartNew()
	Private m_idleUpdateInProgress As Boolean
	''' <summary>
	''' 50 milliseconds is one twentieth of a second.
	''' </summary>
	Private Const IdleUpdateMinIntervalMs As Integer = 50
	Dim m_containerCol As Collection
	Dim m_parentAlignLabelManager As ClassRibbonGroupTitle
	Public m_ShowTabElemInPopup As Boolean
	Public m_UcElement As UCElement
	Dim gformAppLeft As Integer
	Public IMingLiU As String
	Public ISimSun As String
	Public INSimSun As String
	Public IMSGothic As String
	Public IMSMincho As String
	Dim lastobj As String
	Dim m_shown As Boolean
	Public toolbarconfig As Byte()
	Dim shortcutsOff As Boolean
	Dim m_lastRibbon As RibbonTabPage
	Dim m_setpaletteindexmanually As Boolean


	''' <summary>
	''' VBByRefStr passes each VB string as a writable buffer and copies the result back, so the
	''' string values can change after the call.
	''' </summary>
	<DllImport("kernel32", EntryPoint:="WritePrivateProfileStringW", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)>
	Private Shared Function WritePrivateProfileString(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpApplicationName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpKeyName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpString As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String) As Integer
	End Function

	''' <summary>
	''' The API writes the value into lpReturnedString, so that string must already hold at least
	''' nSize characters. Because this is the W entry point, nSize counts UTF-16 characters, and the
	''' return value is the number of characters copied, not counting the terminating null.
	''' </summary>
	<DllImport("kernel32", EntryPoint:="GetPrivateProfileStringW", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)>
	Private Shared Function GetPrivateProfileString(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpApplicationName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpKeyName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpDefault As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpReturnedString As String, ByVal nSize As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String) As Integer
	End Function

	''' <summary>
	''' Declare Auto picks the ANSI or Unicode export of each function to match the platform, which
	''' is Unicode on current Windows.
	''' </summary>
	Declare Auto Function ExtractIcon Lib "shell32" (ByVal hInstance As IntPtr, ByVal lpszExeFileName As String, ByVal nIconIndex As Integer) As IntPtr
	Declare Auto Function ExtractIconEx Lib "shell32" (ByVal szFileName As String, ByVal nIconIndex As Integer, ByVal phiconLarge As IntPtr(), ByVal phiconSmall As IntPtr(), ByVal nIcons As UInteger) As UInteger
	Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As Int32
	Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Int32
	''' <summary>
	''' Aliased to the ANSI export; all of its arguments are IntPtr, so no string conversion
	''' happens.
	''' </summary>
	Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (hwnd As IntPtr, wMsg As Int32, wParam As IntPtr, lParam As IntPtr) As IntPtr
	Private Declare Function ShowWindow Lib "user32" (hwnd As IntPtr, nCmdShow As Integer) As Integer
	Private Declare Function SetForegroundWindow Lib "user32" (hwnd As IntPtr) As Integer
	Public Declare Function SetCursorPos Lib "user32" (ByVal x As Integer, ByVal y As Integer) As Integer
	''' <summary>
	''' pInput is passed ByRef, so one structure is sent per call, and cbSize must equal that
	''' structure's marshaled size.
	''' </summary>
	Private Declare Function SendInput Lib "user32.dll" (ByVal cInputs As Integer, ByRef pInput As usSendInputInfo_MouseEvent, ByVal cbSize As Integer) As Integer
	Private Declare Function SetCursor Lib "user32.dll" (ByVal hCur As IntPtr) As IntPtr

	''' <summary>
	''' GetPixel returns a COLORREF laid out as &amp;H00BBGGRR, so red is the low byte; for example
	''' &amp;H0000FF is pure red.
	''' </summary>
	Declare Function GetPixel Lib "gdi32" (ByVal hdc As IntPtr, ByVal x As Int32, ByVal y As Int32) As Int32
	''' <summary>
	''' Each device context taken with GetDC must be given back through ReleaseDC with the same
	''' window handle. Passing IntPtr.Zero as the window handle returns the context for the whole
	''' screen.
	''' </summary>
	Declare Function GetDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
	Declare Function ReleaseDC Lib "user32" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Int32
	Declare Function GetCursor Lib "user32" () As IntPtr
	Declare Function LoadCursor Lib "user32" Alias "LoadCursorA" (ByVal hInstance As IntPtr, ByVal lpCursorName As String) As IntPtr

	Public m_lastRibbonTabActive As RibbonTabPage
	Private m_loading As Boolean
	Dim loadedSplitterDistance As Integer
	Public m_InEventTextToolbar As Boolean
	Public m_InEventContentAlignmentToolbar As Boolean
	Public m_InEventRelativeAlignmentToolbar As Boolean
	Public m_InEventMarginToolbar As Boolean
	Public m_InEventPaddingToolbar As Boolean
	Public m_InEventDimensionsToolbar As Boolean
	Public m_InEventDockingToolbar As Boolean
	Public m_InEventParentAlignmentToolbar As Boolean
	Public m_clipboardFormatID As String
	Friend m_initialise As Boolean
	Public m_updatingMenu As Boolean
	''' <summary>
	''' Changing the current directory affects how the whole process resolves relative paths, not
	''' just this form.
	''' </summary>
	Declare Function SetCurrentDirectory Lib "kernel32" Alias "SetCurrentDirectoryA" (ByVal lpPathName As String) As Integer
	''' <summary>
	''' The docking manager is held WithEvents, so the form can handle its docking events through
	''' Handles clauses.
	''' </summary>
	Friend WithEvents m_manager As Crownwood.Magic.Docking.DockingManager
	Friend WithEvents formAnnouncement As FormAnnouncement
	Private WithEvents formUpdateService As FormUpdateService
	Private WithEvents MainWinSC As SubClass
	Private m_disabledPalette As Image
	Public m_wc As Crownwood.Magic.Docking.WindowContent
	''' <summary>
	''' Protected, so a subclass of the form can read and change this style.
	''' </summary>
	Protected m_style As Crownwood.Magic.Common.VisualStyle
	Public m_apputil As LMHypAppWRP11.CLMAppUtil
	Private m_preference As LMHypAppWRP11.CLMPreference
	Public m_FormBarListElements As FormListElements
	Public m_FormBarElement As FormBarElement
	Public m_FormBarPages As FormToolPages
	Public m_FormBarBlocs As FormBlocs
	Public m_clistelements As Crownwood.Magic.Docking.Content
	Public m_ctpages As Crownwood.Magic.Docking.Content
	Public m_cblocs As Crownwood.Magic.Docking.Content
	Public m_apppath As String
	Dim m_id_distribute As Integer
	Dim m_updatetoolbar As Boolean
	Public m_palettes As ClassPalettes
	Public m_libraries As ClassLibraries
	Public m_imgflashs As Image
	Public m_imgsounds As Image
	Public m_elementRibbonTab As RibbonTabPage
	Dim m_closing As Boolean
	Public oldstate As FormWindowState
	Public statechanded As Boolean
	''' <summary>
	''' Holding the request in a field keeps it reachable after the method that created it returns.
	''' </summary>
	Public myRequest As System.Net.WebRequest
	Public webResp As String
	Public m_GalleryItemSelect As Object
	Private m_taskMgr As LMWebCreatorCommon.KeyedTaskManager
	''' <summary>
	''' A Long is a 64-bit signed integer, so it can exceed Integer.MaxValue (2147483647) without
	''' overflow.
	''' </summary>
	Dim globalmax As Long
End Class
