' Hosts a borderless tool window that remembers its size, position and window state in the current
' user's registry and lets itself be moved and resized through its own title panels and border.
' LoadWindowState reads the values under a key built from the kernel's registry base, and
' SaveWindowState writes them back when the window is closed through ButClose. Closing only hides
' the form, so the same instance keeps its state between showings. Title-bar drags and edge drags
' both hand a synthetic non-client mouse-down to Windows, which then runs its own move or resize
' loop.
Imports Microsoft.Win32

Public Class FormBarElement
    ''' <summary>
    ''' Win32 SendMessage with integer parameters, used by ResizeForm to post a non-client
    ''' button-down carrying a hit-test code.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As System.IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function ReleaseCapture Lib "user32.dll" Alias "ReleaseCapture" () As Boolean
    ''' <summary>
    ''' Becomes True on the first activation and stays True after that.
    ''' </summary>
    Private m_blnInitDone As Boolean = False
	''' <summary>
	''' True while LoadWindowState is applying stored values, so that SaveWindowState writes nothing
	''' in that span.
	''' </summary>
	Private m_loadingReg As Boolean = False
    Private apppath As String

    Public Sub New()
		MyBase.New()
		'
		'This call is required by the Windows Form Designer.
		'
		InitializeComponent()

        Dim fi As New System.IO.FileInfo(Application.ExecutablePath)
        ' Folder of the running executable, always ending in a backslash so a file name can be
        ' appended directly.
        apppath = fi.Directory.FullName & "\"

	End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)

        If m_blnInitDone = False Then
            m_blnInitDone = True
        End If

    End Sub

    'Controle la fermeture de la fenêtre qui n'est pas le programme
    Private Sub FormEditCode_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing by the user is turned into a hide, so this same instance stays alive and can be shown
        ' again with its controls intact.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            ButClose_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub ButClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButClose.Click

        ' Saving comes before hiding, so the bounds written are those the user last saw. Me.Owner
        ' must be set when this runs, because its Focus call is made unconditionally.
        SaveWindowState()
        Me.Hide()
        Me.Owner.Focus()
        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            KernelCtx.FormApp.SetUCtrlTabElementInFormBarListElements()
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when no document is open, which turns both SaveWindowState and
    ''' LoadWindowState into no-ops.
    ''' </summary>
    Private Function GetKernel() As LMHypKernelWrp11.CLMKernel

        If KernelCtx.FormApp.FormDocument Is Nothing Then Return Nothing

        Return KernelCtx.FormApp.FormDocument.m_kernel
    End Function
    Public Sub SaveWindowState()
		Dim hype As LMHypKernelWrp11.CLMKernel
		hype = GetKernel()
		' The m_loadingReg check stops saving from running while LoadWindowState is still applying
		' stored values.
		if hype isnot nothing AndAlso m_loadingReg = false then
			Dim regbase as string
			hype.GetRegKeyBase(regbase)
			Dim regkey As Microsoft.Win32.RegistryKey
			regbase += "Environnement\FormBarElem"
			regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regbase, True)
			if regkey is nothing then
				regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(regbase)
				if regkey is nothing then return
			end if
			' StartPosition is always stored as Manual, so the next load places the form at the
			' saved X and Y instead of centring it.
			regkey.SetValue("StartPosition", CInt(System.Windows.Forms.FormStartPosition.Manual))
			regkey.SetValue("WindowState", CInt(Me.Windowstate))
			' Width, height and location are written only in the Normal state, so a maximized or
			' minimized session keeps the last restored bounds. For example, closing while
			' maximized updates WindowState alone and leaves the old Width and X untouched.
			if CInt(Me.Windowstate)=CInt(System.Windows.Forms.FormWindowState.Normal) then
				regkey.SetValue("Width", CInt(Me.Width))
				regkey.SetValue("Height", CInt(Me.Height))
				regkey.SetValue("X", CInt(Me.Location.X))
				regkey.SetValue("Y", CInt(Me.Location.Y))
			end if
			regkey.Close()
		end if
	End Sub
	Public Sub LoadWindowState()
		Dim hype As LMHypKernelWrp11.CLMKernel
		hype = GetKernel()
		if hype isnot nothing then 
			Dim regbase as string
			' The flag is raised before any property is changed, and it is cleared on both exit
			' paths below.
			m_loadingReg = True
			hype.GetRegKeyBase(regbase)
			Dim regkey As Microsoft.Win32.RegistryKey
			regbase += "Environnement\FormBarElem"
			regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regbase, True)
			if regkey is nothing then 'Premier lancement
				' On first launch no key exists yet, so the form is centred on its parent and an
				' empty key is created for later saves.
				Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
				regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(regbase)
				if regkey is nothing then
					m_loadingReg = False
					return
				end if
			end if
			' Every read falls back to a default when the value is absent. A freshly created key
			' therefore yields CenterParent and leaves the current width, height and location
			' unchanged.
			Me.StartPosition = CType(regkey.GetValue("StartPosition",System.Windows.Forms.FormStartPosition.CenterParent), System.Windows.Forms.FormStartPosition)
			Me.Width = CInt(regkey.GetValue("Width",Me.Width))
			Me.Height = CInt(regkey.GetValue("Height",Me.Height))
            Me.Location = New System.Drawing.Point(CInt(regkey.GetValue("X", Me.Location.X)), CInt(regkey.GetValue("Y", Me.Location.Y)))
            ' WindowState is applied after the size and location, so a restored Normal form uses
            ' the bounds set just above.
            Me.WindowState = CType(regkey.GetValue("WindowState", System.Windows.Forms.FormWindowState.Normal), System.Windows.Forms.FormWindowState)
            regkey.Close()
            ' Runs after all stored values are applied, so the helper sees the final position and
            ' size.
            LMWebCreatorKernelRes11.VBHelpers.ForceOnScreen(Me)
			m_loadingReg = False
		End if
	End Sub
		
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me.Hide()
        KernelCtx.FormApp.SetUCtrlTabElementInFormBarListElements()
    End Sub

    ''' <summary>
    ''' The pin button and a double-click anywhere on the title area share this action: the tab
    ''' element is placed back in the bar list, then the form instance held by FormApp is hidden.
    ''' </summary>
    Private Sub PinAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPin.Click, panTitleButtons.DoubleClick, panTitle.DoubleClick, panTitleInner.DoubleClick, lblTitle.DoubleClick
        KernelCtx.FormApp.SetUCtrlTabElementInFormBarListElements()
        KernelCtx.FormApp.m_FormBarElement.Hide()
    End Sub

	Private Sub butTitleClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butTitleClose.Click
        KernelCtx.FormApp.m_FormBarElement.Hide()
    End Sub
    ''' <summary>
    ''' Hover highlight shared by both title buttons. sender is late-bound here, so any control with
    ''' a BackColor property works.
    ''' </summary>
    Private Sub butPin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles butTitleClose.MouseEnter, butPin.MouseEnter
        sender.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    End Sub
    Private Sub butPin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles butTitleClose.MouseLeave, butPin.MouseLeave
        sender.BackColor = System.Drawing.SystemColors.ActiveCaption
    End Sub
    Private Sub TitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panTitle.MouseDown, panTitleInner.MouseDown, lblTitle.MouseDown, panTitleButtons.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Capture is released from the clicked child control first, otherwise it would keep
            ' the mouse and the window could not take over the drag.
            sender.Capture = False

            Const WM_NCLBUTTONDOWN = &HA1
            Const HTCAPTION = 2

            ' Passing HTCAPTION with WM_NCLBUTTONDOWN makes Windows treat the press as a click on
            ' a real caption and start its native move loop.
            Dim msg As Windows.Forms.Message = Windows.Forms.Message.Create(Me.Handle, WM_NCLBUTTONDOWN, New IntPtr(HTCAPTION), IntPtr.Zero)
            Me.DefWndProc(msg)
        End If
    End Sub
    Const BorderWidth As Integer = 6
    Public Enum ResizeDirection
        None
        Left
        TopLeft
        Top
        TopRight
        Right
        BottomRight
        Bottom
        BottomLeft
    End Enum
    Dim _resizeDir As ResizeDirection = ResizeDirection.None
    ''' <summary>
    ''' Setting the direction also sets the matching sizing cursor. Diagonals pair opposite corners,
    ''' so TopRight and BottomLeft share the same cursor.
    ''' </summary>
    Public Property resizeDir() As ResizeDirection
        Get
            Return _resizeDir
        End Get
        Set(ByVal value As ResizeDirection)
            _resizeDir = value
            Select Case value
                Case ResizeDirection.Left, ResizeDirection.Right
                    Me.Cursor = cursors.SizeWE
                Case ResizeDirection.Top, ResizeDirection.Bottom
                    Me.Cursor = cursors.SizeNS
                Case ResizeDirection.BottomLeft, ResizeDirection.TopRight
                    Me.Cursor = cursors.SizeNESW
                Case ResizeDirection.BottomRight, ResizeDirection.TopLeft
                    Me.Cursor = cursors.SizeNWSE
                Case Else
                    Me.Cursor = cursors.Default
            End Select
        End Set
    End Property

    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelBack.MouseDown
        ' Resizing is skipped while maximized, because a maximized window has no edge to drag.
        If e.Button = Windows.Forms.MouseButtons.Left And Not Me.WindowState = FormWindowState.Maximized Then
            ResizeForm(resizeDir)
        End If
    End Sub

    Private Sub PanelBack_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelBack.MouseLeave
        resizeDir = ResizeDirection.None
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelBack.MouseMove
        ' Corners are tested before plain edges so that the corner zone wins. With Width 300 and
        ' BorderWidth 6, a point at X 297, Y 2 gives TopRight rather than Right or Top.
        If e.Location.X < BorderWidth And e.Location.Y < BorderWidth Then
            resizeDir = ResizeDirection.TopLeft
        ElseIf e.Location.X < BorderWidth And e.Location.Y > Height - BorderWidth Then
            resizeDir = ResizeDirection.BottomLeft
        ElseIf e.Location.X > Width - BorderWidth And e.Location.Y > Height - BorderWidth Then
            resizeDir = ResizeDirection.BottomRight
        ElseIf e.Location.X > Width - BorderWidth And e.Location.Y < BorderWidth Then
            resizeDir = ResizeDirection.TopRight
        ElseIf e.Location.X < BorderWidth Then
            resizeDir = ResizeDirection.Left
        ElseIf e.Location.X > Width - BorderWidth Then
            resizeDir = ResizeDirection.Right
        ElseIf e.Location.Y < BorderWidth Then
            resizeDir = ResizeDirection.Top
        ElseIf e.Location.Y > Height - BorderWidth Then
            resizeDir = ResizeDirection.Bottom
        Else
            resizeDir = ResizeDirection.None
        End If
    End Sub

    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTBORDER As Integer = 18
    Private Const HTBOTTOM As Integer = 15
    Private Const HTBOTTOMLEFT As Integer = 16
    Private Const HTBOTTOMRIGHT As Integer = 17
    Private Const HTCAPTION As Integer = 2
    Private Const HTLEFT As Integer = 10
    Private Const HTRIGHT As Integer = 11
    Private Const HTTOP As Integer = 12
    Private Const HTTOPLEFT As Integer = 13
    Private Const HTTOPRIGHT As Integer = 14

    ''' <summary>
    ''' Maps the direction to a Win32 hit-test code. None leaves sc at -1, so nothing is sent and a
    ''' click away from the border does nothing.
    ''' </summary>
    Private Sub ResizeForm(ByVal direction As ResizeDirection)
        Dim sc As New Integer
        sc = -1
        Select Case direction
            Case ResizeDirection.Left
                sc = HTLEFT
            Case ResizeDirection.TopLeft
                sc = HTTOPLEFT
            Case ResizeDirection.Top
                sc = HTTOP
            Case ResizeDirection.TopRight
                sc = HTTOPRIGHT
            Case ResizeDirection.Right
                sc = HTRIGHT
            Case ResizeDirection.BottomRight
                sc = HTBOTTOMRIGHT
            Case ResizeDirection.Bottom
                sc = HTBOTTOM
            Case ResizeDirection.BottomLeft
                sc = HTBOTTOMLEFT
        End Select
        If sc <> -1 Then
            ' Mouse capture must be released before the message is sent, or the system's resize
            ' loop would not receive the drag.
            ReleaseCapture()
            SendMessage(Me.Handle, WM_NCLBUTTONDOWN, sc, 0)
        End If
    End Sub

End Class
