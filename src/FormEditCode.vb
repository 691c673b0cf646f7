' A dialog for editing four script texts held by the kernel object. The texts and the list of
' object names are loaded on the first activation. Picking an object and then one of its events
' either jumps to that event's existing JavaScript handler or appends an empty stub for it. OK
' runs the main script in a Jint engine as a check before handing all four texts back through
' SaveScript. The window's size, position and state are stored in the registry under the kernel's
' base key: LoadWindowState runs in the constructor, and SaveWindowState runs on OK, Cancel and
' closing.
Imports System.Math
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorCommon
Imports Microsoft.Win32
Imports Jint
Imports Jint.Runtime

Public Class FormEditCode
    Public m_ResMan As New Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    Public m_ResMan2 As Resources.ResourceManager
    ''' <summary>
    ''' Set once the texts and names are loaded. Until then the combo handlers do nothing, so
    ''' filling the lists cannot trigger lookups.
    ''' </summary>
    Private m_initialise As Boolean = False
    Public m_kernel As CLMKernel

    ''' <summary>
    ''' True while LoadWindowState applies stored values. SaveWindowState returns early meanwhile,
    ''' so half-applied bounds are never written back.
    ''' </summary>
    Private m_loadingReg As Boolean = False

    Public Sub New(ByVal kernel As CLMKernel)
        m_kernel = kernel ' Ajoutez tout code d'initialisation après l'appel de InitializeComponent().

        If CoreCtx.IsMobile Then
            Dim info As New IO.FileInfo(Application.ExecutablePath)
            Me.Icon = New Icon(info.Directory.FullName & "\mobile.ico")
        End If

        m_ResMan2 = New Resources.ResourceManager("QuaroTor.webcreator", Me.GetType().Assembly)

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajouter les initialisations dans InitializeComponent()
        LoadWindowState()

        ' The %PRODUCTNAME% placeholder is replaced with the application name from the second
        ' resource set. This must come after InitializeComponent, because the labels and the tab
        ' exist only then.
        Me.Label5.Text = Replace(Me.Label5.Text, "%PRODUCTNAME%", m_ResMan2.GetString("RES_APPNAME"))
        Me.Label15.Text = Replace(Me.Label15.Text, "%PRODUCTNAME%", m_ResMan2.GetString("RES_APPNAME"))
        Me.TabPage1.Text = Replace(Me.TabPage1.Text, "%PRODUCTNAME%", m_ResMan2.GetString("RES_APPNAME"))
    End Sub

    Private Sub FormEditCode_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' Loading happens only when a kernel exists. With a null kernel, m_initialise stays False
        ' and both combos stay inert.
        If Not m_initialise Then
            If Not m_kernel Is Nothing Then
                Dim tb() As String
                TextLMDOM.Text = m_kernel.LMScript
                TextW3CDOM.Text = m_kernel.W3CScript
                TextBoxBeforeHead.Text = m_kernel.W3CScriptBeforeHead
                TextBoxHead.Text = m_kernel.W3CScriptHead
                ComboName.Items.Clear()
                ComboEvent.Items.Clear()
                m_kernel.GetListObjectName(tb)
                For i As Integer = 0 To UBound(tb)
                    ComboName.Items.Add(tb(i))
                Next
                ' Rebalances the heights of the two head text boxes once the content is in place.
                FormEditCode_SizeChanged(Nothing, Nothing)
                m_initialise = True
            End If
        End If
    End Sub

    Private Sub ComboName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboName.SelectedIndexChanged
        If m_initialise Then
            Dim obj As CLMObject
            Dim tbe() As String
            Dim tx As String
            Dim i As Integer

            ComboEvent.Items.Clear()

            tx = ComboName.Text

            ' An empty name leaves the event list empty.
            If tx <> "" Then
                m_kernel.GetObjectFromName(tx, obj)
                obj.GetEventsName(tbe)
                For i = 0 To UBound(tbe)
                    ComboEvent.Items.Add(tbe(i))
                Next
            End If
        End If
    End Sub

    Private Sub ComboEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboEvent.SelectedIndexChanged
        If m_initialise Then
            Dim tx, cb As String
            Dim i As Integer
            Dim nb As Long


            ' The handler header is built as object name, underscore, event name. For example,
            ' Button1 and onclick give "function Button1_onclick()".
            tx = "function " & ComboName.Text & "_" & ComboEvent.Text & "()"

            For i = 0 To UBound(TextLMDOM.Lines)
                nb += Len(TextLMDOM.Lines(i)) + 2
                If TextLMDOM.Lines(i) = tx Then
                    nb += 3
                    TextLMDOM.SelectionStart = nb
                    TextLMDOM.SelectionLength = 0
                    TextLMDOM.ScrollToCaret()
                    TextLMDOM.Focus()
                    Exit Sub
                End If
            Next

            ' Non-empty text gets a blank separator line. If the text ends with "}", an extra CRLF
            ' first ends that line.
            cb = ""
            If TextLMDOM.TextLength > 0 Then
                If TextLMDOM.Text.EndsWith("}") Then
                    cb &= vbCrLf
                End If
                cb &= vbCrLf
            End If

            cb &= tx & vbCrLf & "{" & vbCrLf & "    " & vbCrLf & "}" & vbCrLf

            TextLMDOM.AppendText(cb)
            ' The stub ends with four spaces, CRLF, "}" and CRLF, which is 9 characters.
            ' TextLength minus 5 puts the caret right after the indentation on the empty body
            ' line.
            TextLMDOM.SelectionStart = TextLMDOM.TextLength - 5
            TextLMDOM.SelectionLength = 0
            TextLMDOM.ScrollToCaret()
            TextLMDOM.Focus()
        End If
    End Sub

    Private Sub FormEditCode_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any means stores the window state through the Cancel path, without saving the
        ' scripts.
        ButCancel_Click(Nothing, Nothing)
    End Sub

    Private Sub ButOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButOk.Click
        ' A fresh engine reports both syntax errors (ParserException) and errors thrown by
        ' top-level code (JavaScriptException). On either error the first tab is shown and the
        ' dialog stays open without saving; parser errors also move the caret to the reported
        ' line.
        Dim js As New Jint.Engine()
        Try
            js.Execute(TextLMDOM.Text)
        Catch parserX As Esprima.ParserException
            MessageBox.Show(m_ResMan.GetString("RES_JS_ERROR") & vbCrLf & parserX.Message)
            TabControl2.SelectedIndex = 0
            GotoLine(TextLMDOM, parserX.LineNumber)
            Exit Sub
        Catch jx As JavaScriptException
            MessageBox.Show(m_ResMan.GetString("RES_JS_ERROR") & vbCrLf & jx.Message)
            TabControl2.SelectedIndex = 0
            Exit Sub
        End Try

        m_kernel.SaveScript(TextLMDOM.Text, TextW3CDOM.Text, TextBoxBeforeHead.Text, TextBoxHead.Text)

        SaveWindowState()
        Close()
    End Sub
    Private Sub GotoLine(ByVal textbox As TextBox, ByVal line As Integer)
        Dim nb As Integer = 0
        For i As Integer = 0 To line - 2
            nb += textbox.Lines(i).Length + 2
        Next
        textbox.SelectionStart = nb
        textbox.ScrollToCaret()
        textbox.Focus()
    End Sub

    Private Sub ButCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButCancel.Click
        SaveWindowState()
        Close()
    End Sub

    Public Sub SaveWindowState()
        If m_kernel Is Nothing Then
            Exit Sub
        End If

        If m_loadingReg = True Then
            Exit Sub
        End If

        Dim strk As String
        Dim k As RegistryKey

        m_kernel.GetRegKeyBase(strk)

        ' The subkey is created when missing. If creation fails, nothing is stored.
        strk &= "Environnement\FormEditCode"
        k = Registry.CurrentUser.OpenSubKey(strk, True)
        If k Is Nothing Then
            k = Registry.CurrentUser.CreateSubKey(strk)
            If k Is Nothing Then
                Exit Sub
            End If
        End If

        ' Saved as Manual so that the next load places the window at the stored X and Y.
        k.SetValue("StartPosition", CInt(FormStartPosition.Manual))
        k.SetValue("WindowState", CInt(WindowState))

        ' Bounds are stored only in the Normal state, so maximized or minimized sizes never
        ' overwrite the restored ones.
        If CInt(WindowState) = CInt(FormWindowState.Normal) Then
            k.SetValue("Width", Width)
            k.SetValue("Height", Height)
            k.SetValue("X", Location.X)
            k.SetValue("Y", Location.Y)
        End If
        k.Close()
    End Sub

    Public Sub LoadWindowState()
        If m_kernel Is Nothing Then
            Exit Sub
        End If

        m_loadingReg = True

        Dim strk As String
        Dim k As RegistryKey

        m_kernel.GetRegKeyBase(strk)

        strk &= "Environnement\FormEditCode"
        k = Registry.CurrentUser.OpenSubKey(strk, True)
        If k Is Nothing Then
            StartPosition = FormStartPosition.CenterParent
            k = Registry.CurrentUser.CreateSubKey(strk)
            If k Is Nothing Then
                m_loadingReg = False
                Exit Sub
            End If
        End If


        ' Each read falls back to a default when its value is absent: CenterParent for
        ' StartPosition, the current size and location for the bounds, and Normal for WindowState.
        StartPosition = CInt(k.GetValue("StartPosition", CInt(FormStartPosition.CenterParent)))

        Width = CInt(k.GetValue("Width", Width))
        Height = CInt(k.GetValue("Height", Height))

        Location = New Point(CInt(k.GetValue("X", Location.X)), CInt(k.GetValue("Y", Location.Y)))

        WindowState = CInt(k.GetValue("WindowState", CInt(FormWindowState.Normal)))

        k.Close()

        VBHelpers.ForceOnScreen(Me)

        m_loadingReg = False
    End Sub

    Private Sub FormEditCode_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        ' The two head boxes each get a quarter of the three boxes' combined height. For example,
        ' 400 + 100 + 100 gives 150 each; TextW3CDOM itself is not resized here.
        Dim nbr As Integer = CInt((TextW3CDOM.Height + TextBoxHead.Height + TextBoxBeforeHead.Height) / 4)
        TextBoxBeforeHead.Height = nbr
        TextBoxHead.Height = nbr
    End Sub

End Class
