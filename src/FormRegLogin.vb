' Dialog that collects a three-part serial number and an email, asks a web API for the matching
' client, and closes with OK only when the reply carries an activation key. Pasting a
' dash-separated serial fills all three serial boxes at once, and filling a box to its maximum
' length moves focus to the next one. Escape and Enter are routed to the Cancel and OK handlers.
' Once the dialog returns OK, the caller can read the reply from the public client field.
Imports LMWebCreatorCommon.CoreCtx
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Resources
Imports System.Net.Http
Imports System.Web

Public Class FormRegLogin

    Private m_kernel As LMHypKernelWrp11.CLMKernel

    Public client As LMWebCreatorKernelRes11.GetClientBySerialAndEmailResponse
    Public commDone As Boolean = False

    ''' <summary>
    ''' Looks up the localized strings used in the not-found message box in the form's own assembly,
    ''' under the base name "QuaroTor.strings".
    ''' </summary>
    Public m_ResMan As New ResourceManager("QuaroTor.strings", [GetType]().Assembly)

    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        m_kernel = kern

        ' Icon MOBILE si besoin
        If IsMobile Then
            Dim fi As New FileInfo(Application.ExecutablePath)
            ' The mobile icon is loaded from mobile.ico in the same folder as the running
            ' executable.
            Me.Icon = New Drawing.Icon(fi.Directory.FullName & "\mobile.ico")
        End If

        ' initialise les libellés (propriété Tag) des contrôles de cette fenêtre
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls, m_kernel)
    End Sub

    Private Sub ButCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub NextTab(ByRef objfrom As TextBox, ByRef objto As TextBox)
        ' Focus moves on only once the box is full, so shorter text keeps the caret in place.
        If objfrom.Text.Length >= objfrom.MaxLength Then
            objto.Focus()
            objto.SelectAll()
        End If
    End Sub

    Private Sub TextSERIAL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextSERIALNO1.KeyDown, TextSERIALNO2.KeyDown, TextSERIALNO3.KeyDown

        ' on intercepte le coller possible ici
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.V Then
            If Windows.Forms.Clipboard.ContainsText Then
                Dim sTxt As String = Windows.Forms.Clipboard.GetText
                ' An empty or missing clipboard text gives a single empty part, which fails the
                ' three-part check below. For example, "AB12-CD34-EF56" splits into three parts,
                ' while "AB12-CD34" gives two, so the normal paste goes ahead.
                Dim sTxtArray() As String = (If(sTxt = Nothing, "", sTxt.Trim)).Split(New [Char]() {"-"c})
                If sTxtArray.Length = 3 Then
                    TextSERIALNO1.Text = sTxtArray(0)
                    TextSERIALNO2.Text = sTxtArray(1)
                    TextSERIALNO3.Text = sTxtArray(2)
                    e.Handled = True ' on a traité le CTRL+V : ne pas laisser le contrôle le faire
                End If
            End If
        End If

    End Sub

    Private Sub TextSERIALNO1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextSERIALNO1.TextChanged
        NextTab(TextSERIALNO1, TextSERIALNO2)
    End Sub

    Private Sub TextSERIALNO2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextSERIALNO2.TextChanged
        NextTab(TextSERIALNO2, TextSERIALNO3)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return True
        ElseIf keyData = Keys.Enter Then
            ' The Enter key runs the same path as clicking OK, and the handler never reads its
            ' sender or event arguments.
            ButOK_Click(Nothing, Nothing)
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Async Sub ButOK_Click(sender As Object, e As EventArgs) Handles ButOK.Click

        Dim serial As String = TextSERIALNO1.Text & "-" & TextSERIALNO2.Text & "-" & TextSERIALNO3.Text
        commDone = False
        Try
            Dim client = New LMWebCreatorKernelRes11.ApiClient()
            Me.client = Await client.GetClientBySerialAndEmail(serial, TextEmail.Text)
        Catch ex2 As HttpRequestException
        Catch ex22 As HttpException
        Finally
            ' Set in Finally so the wait loop below can end whether the call succeeds or throws.
            commDone = True
        End Try

        Cursor = Cursors.WaitCursor
        Dim wt = Environment.TickCount
        Do Until commDone
            Application.DoEvents()
            ' The wait is capped at 15000 ms of tick count.
            If Environment.TickCount - wt > 15000 Then Exit Do
        Loop
        Cursor = Cursors.Default

        ' The local client was declared inside the Try block, so this test reads the form's client
        ' field, which holds the last API reply.
        If client IsNot Nothing AndAlso Not String.IsNullOrEmpty(client.Activationkey) Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox(m_ResMan.GetString("RES_SERIAL_EMAIL_NOTFOUND"), MsgBoxStyle.Information, m_ResMan.GetString("RES_ACTIVATION"))
        End If

    End Sub

End Class
