' A registration dialog that collects the serial number, the activation key and the user's contact
' details, then activates the licence through a web request. The constructor fills the country
' list from the .NET specific cultures and preselects the current culture's country. A login
' dialog can prefill the fields from an existing client record. ButOK_Click checks the serial
' locally, sends everything to ApiClient, records the server reply in a .lic file next to the
' executable, and hands an "AR_OK " reply to the licence object. A shared attempt counter, which
' Timer1 lowers over time, blocks the handling of replies after three quick tries.
Imports LMWebCreatorCommon.KeyUtilities
Imports System.Runtime.InteropServices
Imports System.Web
Imports LMWebCreatorKernelRes11
Imports System.Drawing.Text
Imports System.Reflection
Imports System.Globalization

''' <summary>
''' Modal form: callers read DialogResult, which is OK after a successful activation, Abort after an
''' exception, and Cancel on Escape.
''' </summary>
<System.CLSCompliant(False)> Public Class FormRegister
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Unicode Win32 call that writes key=value under a [section] in an INI-format file, creating
    ''' the file or entry if needed; used to store the last server reply.
    ''' </summary>
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function GetTickCount Lib "Kernel32" () As Int32
    ''' <summary>
    ''' Serial range bounds read from the licence in the constructor and passed to ValidateKeyMinMax
    ''' in ButOK_Click.
    ''' </summary>
    Public BatchMin As Long
    Public BatchMax As Long
    Public m_licence As LMHypAppWRP11.CLMLicence
    Public m_kernel As LMHypKernelWrp11.CLMKernel
    ''' <summary>
    ''' Message texts come from the "QuaroTor.strings" resources embedded in this assembly.
    ''' </summary>
    Public m_ResMan As New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    Public m_ResMan2 As System.Resources.ResourceManager
    Private m_ResManApp As System.Resources.ResourceManager
    ''' <summary>
    ''' -1 means no client record is known; the login dialog can set a real ID, which is then sent
    ''' with the activation request.
    ''' </summary>
    Private m_IDClient As Integer = -1

    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel, ByRef lic As LMHypAppWRP11.CLMLicence, resManApp As System.Resources.ResourceManager) '
        InitializeComponent()
        ' From here on, any failing statement is skipped silently, so a failing licence call
        ' leaves its field at its default value, for example BatchMin = 0.
        On Error Resume Next
        m_licence = lic
        m_ResManApp = resManApp
        ' Add any initialization after the InitializeComponent() call

        TextSERIALNO1.Text = Format(lic.GetBatchNumber(), "0000")
        TextSERIALNO1.Enabled = False
        BatchMin = m_licence.GetBatchMin()
        BatchMax = m_licence.GetBatchMax()
        m_ResMan2 = New System.Resources.ResourceManager("QuaroTor.webcreator", Me.GetType().Assembly)

        'zz récupérer le Lcid et le pays associé
        'zz récupérer le pays par défaut associé au Lcid courant
        Dim cultures As System.Globalization.CultureInfo() = _
         System.Globalization.CultureInfo.GetCultures(System.Globalization.CultureTypes.SpecificCultures)

        ' Builds the country list from the part of each culture name inside the parentheses. For
        ' DisplayName "English (United States)", pos = 9 and Mid takes 23 - 9 - 1 = 13 characters
        ' from position 10, giving "United States" without the closing parenthesis. If a second
        ' "(" remains, the text after it is kept.
        For Each ci As System.Globalization.CultureInfo In cultures


            Dim countryl, countryev As String
            Dim pos, pos2, idx As Integer
            Dim culture As String = ci.DisplayName
            pos = InStr(culture, "(")
            culture = Mid(culture, pos + 1, Len(culture) - pos - 1)
            pos2 = InStr(culture, "(")
            If (pos2 > 0) Then
                culture = Mid(culture, pos2 + 1, Len(culture) - pos2)
            End If

            countryl = culture

            countryev = ci.EnglishName
            pos = InStr(countryev, "(")
            countryev = Mid(countryev, pos + 1, Len(countryev) - pos - 1)
            pos2 = InStr(countryev, "(")
            If (pos2 > 0) Then
                countryev = Mid(countryev, pos2 + 1, Len(countryev) - pos2)
            End If
            ' Many cultures share one country, for example several languages spoken in one
            ' country, so a country name is only added the first time it appears.
            idx = Me.cboCountry.FindStringExact(countryl)
            If idx < 0 Then ' 230804
                Me.cboCountry.Items.Add(countryl)
                ' The key is the English country name and the value is the displayed one. A
                ' repeated English key makes Add raise, and On Error Resume Next skips that
                ' statement.
                _colCountries.Add(countryev, countryl)
            End If
        Next

        Dim countrycl As String

        Dim poscl, pos2cl As Integer
        ' Same extraction for the current culture, so "French (France)" preselects "France".
        Dim cultureclf As String = System.Globalization.CultureInfo.CurrentCulture.DisplayName
        poscl = InStr(cultureclf, "(")
        cultureclf = Mid(cultureclf, poscl + 1, Len(cultureclf) - poscl - 1)
        pos2cl = InStr(cultureclf, "(")
        If (pos2cl > 0) Then
            cultureclf = Mid(cultureclf, pos2cl + 1, Len(cultureclf) - pos2cl)
        End If

        countrycl = cultureclf
        'zz final
        Me.cboCountry.Text = countrycl

        m_kernel = kern
        ' Runs last because it receives m_kernel, which is only assigned on the line above.
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls, m_kernel)

    End Sub

    ''' <summary>
    ''' Shadows VB's MsgBox inside this form: it always shows a single OK button, owned by this form
    ''' so it stays in front of it. Callers ignore the return value.
    ''' </summary>
    Public Overloads Function MsgBox(ByVal Prompt As [String], ByVal Icon As MessageBoxIcon, ByVal Title As [String]) As MsgBoxResult


        System.Windows.Forms.MessageBox.Show(Me, Prompt, Title, MessageBoxButtons.OK, Icon)

    End Function

    ''' <summary>
    ''' Moves focus to the next box once the current one reaches its MaxLength. With MaxLength 4,
    ''' typing the fourth character jumps to objto and selects its text, so further typing
    ''' overwrites it.
    ''' </summary>
    Private Sub NextTab(ByRef objfrom As TextBox, ByRef objto As TextBox)
        If objfrom.Text.Length >= objfrom.MaxLength Then
            objto.Focus()
            objto.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' The auto-advance chain is SERIALNO2 → SERIALNO3 → AKEY1 → AKEY2 → AKEY3. SERIALNO1 is
    ''' disabled, so the chain starts at the second part.
    ''' </summary>
    Private Sub TextSERIALNO2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextSERIALNO2.TextChanged
        NextTab(TextSERIALNO2, TextSERIALNO3)
    End Sub

    Private Sub TextSERIALNO3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextSERIALNO3.TextChanged
        NextTab(TextSERIALNO3, TextAKEY1)
    End Sub

    Private Sub TextAKEY1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAKEY1.TextChanged
        NextTab(TextAKEY1, TextAKEY2)
    End Sub

    Private Sub TextAKEY2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAKEY2.TextChanged
        NextTab(TextAKEY2, TextAKEY3)
    End Sub

    ''' <summary>
    ''' Escape cancels and closes the form. Enter runs the OK handler with Nothing arguments, which
    ''' the handler never reads. Returning True consumes the key. Because ButOK_Click is Async Sub,
    ''' this call returns at its first Await.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Return True
        ElseIf keyData = Keys.Enter Then
            Me.ButOK_Click(Nothing, Nothing)
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Opens the purchase URL from VBHelpers with the system's default handler.
    ''' </summary>
    Private Sub ButBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButBuyNow.Click
        Process.Start(VBHelpers.GetBuyNowUrl())
    End Sub
    Private Sub LinkLabel2_LinkClicked(sender As Object,e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        MsgBox(m_ResMan.GetString("RES_PRIVACY_POLICY"),MessageBoxIcon.Information,m_ResMan.GetString("RES_PRIVACY_POLICY_TITLE"))
    End Sub

    ''' <summary>
    ''' Clears only the contact fields. Serial, activation key, e-mail and opt-in keep their values.
    ''' Setting the combo text is wrapped in Try so that a failure there does not stop the remaining
    ''' fields from being cleared.
    ''' </summary>
    Private Sub ResetForm()
        TextFirstName.Text = ""
        TextName.Text = ""
        TextCIE.Text = ""
        TextAddr1.Text = ""
        TextAddr2.Text = ""
        TextCity.Text = ""
        TextState.Text = ""
        TextZIP.Text = ""
        Try
            cboCountry.Text = ""
        Catch
        End Try
        TextPhone.Text = ""
        TextFax.Text = ""

    End Sub
    ''' <summary>
    ''' Lets the user sign in to an existing account and copies that account's data into this form.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim taskFormReg As New FormRegLogin(m_kernel)
        taskFormReg.ShowDialog(Me)

        If taskFormReg.DialogResult = Windows.Forms.DialogResult.OK Then
            'zz si le numéro de licence est le même propose de remplir les champs de serial
            'zz propose seulement les champs manqunts
            If Me.TextSERIALNO1.Text = taskFormReg.TextSERIALNO1.Text Then
                'zz on ne demande pas de réserver l'auto complement si le tout premier champ est différent
                If (Me.TextSERIALNO2.Text = "" And Me.TextSERIALNO3.Text = "") Then

                    Me.TextSERIALNO2.Text = taskFormReg.TextSERIALNO2.Text
                    Me.TextSERIALNO3.Text = taskFormReg.TextSERIALNO3.Text

                End If
            End If

            Me.TextEmail.Text = taskFormReg.TextEmail.Text

            ' Clears the old contact data before filling it in, so fields stay empty when the
            ' login returned no client record.
            ResetForm()

            If (taskFormReg.client IsNot Nothing) Then
                ' The stored key has the form "X-Y-Z", and its three dash-separated parts go into
                ' AKEY1 to AKEY3 in order.
                Dim keyParts() As String = If(taskFormReg.client.Activationkey Is Nothing, New String() {}, taskFormReg.client.Activationkey.Split("-"c))
                Me.TextAKEY1.Text = keyParts(0)
                Me.TextAKEY2.Text = keyParts(1)
                Me.TextAKEY3.Text = keyParts(2)
                ' IDClient can be Nothing, in which case the field falls back to -1, meaning no
                ' known client.
                Me.m_IDClient = If(taskFormReg.client.IDClient, -1)
                Me.TextFirstName.Text = taskFormReg.client.FName
                Me.TextName.Text = taskFormReg.client.LName
                Me.TextCIE.Text = taskFormReg.client.Company
                Me.TextAddr1.Text = taskFormReg.client.Address1
                Me.TextAddr2.Text = taskFormReg.client.Address2
                Me.TextCity.Text = taskFormReg.client.City
                Me.TextState.Text = taskFormReg.client.State
                Me.TextZIP.Text = taskFormReg.client.Zip
                ' Reverse lookup: the record stores the English country name, so each culture's
                ' English name is compared with it and the matching displayed name is shown. Any
                ' error leaves the combo empty, as ResetForm left it.
                Try
                    Dim strCult As String
                    Dim cultures As System.Globalization.CultureInfo() = _
                        System.Globalization.CultureInfo.GetCultures(System.Globalization.CultureTypes.SpecificCultures)
                    For Each ci As System.Globalization.CultureInfo In cultures
                        Dim pos, pos2 As Integer
                        Dim culture As String = ci.DisplayName
                        pos = InStr(culture, "(")
                        culture = Mid(culture, pos + 1, Len(culture) - pos - 1)
                        pos2 = InStr(culture, "(")
                        If (pos2 > 0) Then
                            culture = Mid(culture, pos2 + 1, Len(culture) - pos2)
                        End If

                        strCult = ci.EnglishName
                        pos = InStr(strCult, "(")
                        strCult = Mid(strCult, pos + 1, Len(strCult) - pos - 1)
                        pos2 = InStr(strCult, "(")
                        If (pos2 > 0) Then
                            strCult = Mid(strCult, pos2 + 1, Len(strCult) - pos2)
                        End If

                        If strCult = taskFormReg.client.Country Then
                            Me.cboCountry.Text = culture
                            Exit For
                        End If
                    Next
                Catch
                End Try

                Me.TextPhone.Text = taskFormReg.client.Phone
                Me.TextFax.Text = taskFormReg.client.Fax
                Me.CheckOptin.Checked = taskFormReg.client.OptIn
            End If



        End If

        taskFormReg.Dispose()
    End Sub

    ''' <summary>
    ''' Counts handled server replies. ButOK_Click adds one per reply and Timer1 removes one per
    ''' tick. At 3 or more, replies are no longer handled until the timer has lowered the count
    ''' again.
    ''' </summary>
    Private g_attempts As Integer = 0
    ''' <summary>
    ''' The count only goes down while above zero, so it never becomes negative.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If (g_Attempts > 0) Then
            g_attempts -= 1
        End If
    End Sub

    Private async Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click

        Dim msg As String = m_ResMan.GetString("RES_ERT_REGISTER")
        Dim txt As String

        ' Or evaluates every operand; any empty required field aborts before the serial is
        ' checked.
        If Me.TextName.Text = "" Or Me.TextFirstName.Text = "" Or Me.TextEmail.Text = "" Then
            txt = m_ResMan.GetString("RES_ERM_MISSING_BASE_INFO")
            MsgBox(txt, MessageBoxIcon.Exclamation, msg)
            Exit Sub
        End If
        ' Builds the serial, for example "0007-1234-5678", and the activation key in the same
        ' dashed form. A result of 0 from either KeyUtilities check rejects the serial.
        Dim strkey As String = Me.TextSERIALNO1.Text & "-" & Me.TextSERIALNO2.Text & "-" & Me.TextSERIALNO3.Text
        Dim strakey As String = Me.TextAKEY1.Text & "-" & Me.TextAKEY2.Text & "-" & Me.TextAKEY3.Text
        If ValidateKey(strkey) = 0 Or ValidateKeyMinMax(strkey, Me.BatchMin, Me.BatchMax) = 0 Then
            txt = m_ResMan.GetString("RES_ERM_REGINVALIDSERIAL")
            MsgBox(txt, MessageBoxIcon.Exclamation, msg)
            Exit Sub
        End If
        ' The country lookup uses the combo text as the key. If that key is missing, the caught
        ' exception falls back to the raw text, and "N/A" is used when that text is empty.
        Dim country As String
        Try
            country = Me._colCountries(Me.cboCountry.Text)
        Catch ex As System.Exception
            country = Me.cboCountry.Text
            If (String.IsNullOrEmpty(country)) Then country = "N/A" ' 210804
        End Try

        Try
            ' The cursor is reset both after the Await and in the Catch, so it is restored on
            ' success and on failure.
            Me.Cursor = Cursors.WaitCursor

            Dim res = Await New ApiClient().ActivateWebCreatorRequest(
                 Me.m_ResMan.GetString("RES_REG_LANG"),
                 Me.m_IDClient,
                 Me.TextFirstName.Text,
                 Me.TextName.Text,
                 Me.TextEmail.Text,
                 strkey,
                 strakey,
                 Me.m_licence.GetCode(),
                 Me.TextCIE.Text,
                 Me.TextAddr1.Text,
                 Me.TextAddr2.Text,
                 Me.TextCity.Text,
                 Me.TextZIP.Text,
                 Me.TextState.Text,
                 country,
                 Me.CheckOptin.Checked,
                 Me.TextPhone.Text,
                 Me.TextFax.Text
             )

            Me.Cursor = Cursors.Default

            ' This check runs after the request has been awaited, so it only stops the reply from
            ' being handled.
            If g_attempts >= 3 Then
                MsgBox(m_ResMan.GetString("RES_HACK_LOCK"), MessageBoxIcon.Warning, m_ResMan.GetString("RES_WARNING"))
                Exit Sub
            End If

            'zz conversion en ApiResult<string>
            g_attempts += 1


            ' A failed call is mapped to a localized message by its error code. Unknown codes show
            ' the HTTP status and the raw message. The form stays open.
            If (Not res.IsSuccess) Then
                Select Case res.ErrorMessage
                    Case "AR_MISSING_MANDATORY_PARAMS"
                        MsgBox(m_ResMan.GetString("RES_AR_MISSING_MANDATORY_PARAMS"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case "AR_INVALID_KEY"
                        MsgBox(m_ResMan.GetString("RES_AR_INVALID_KEY"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case "AR_ALREADY_EXISTS"
                        MsgBox(m_ResMan.GetString("RES_AR_ALREADY_EXISTS"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case "AR_BANNED_SERIAL"
                        MsgBox(m_ResMan.GetString("RES_AR_BANNED_SERIAL"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case Else
                        MsgBox(m_ResMan.GetString("RES_AR_ERROR") + " (status=" + res.StatusCode.ToString() + " resp=" + res.ErrorMessage + ")", MessageBoxIcon.Information, m_ResMan.GetString("RES_ACTIVATION"))
                End Select
                Exit Sub
            End If
            Dim resp As String = res.Result

            ' registration ok write into activation zone
            Dim pos As Integer
            ' Gets the executable's folder with a trailing backslash. For "C:\App\x.exe", pos = 7
            ' and Mid(…, 1, 7) gives "C:\App\".
            pos = InStrRev(System.Windows.Forms.Application.ExecutablePath, "\")
            Dim lincreatorLic As String
            lincreatorLic = Mid(System.Windows.Forms.Application.ExecutablePath, 1, pos)
            lincreatorLic = lincreatorLic & "WC8.lic"

            ' The reply is written before it is parsed, so every reply, including refusals, is
            ' recorded under [Activation] LastResp.
            WritePrivateProfileString("Activation", "LastResp", resp, lincreatorLic)

            ' Replace removes every "AR_OK " in the reply, not only the prefix. What remains is
            ' passed to SetCode.
            If (resp.StartsWith("AR_OK ")) Then
                resp = resp.Replace("AR_OK ", "")
                Dim s As String = ""
                Me.m_kernel.GetActivationGuid(s)
                Dim modulename As String = m_licence.GetBatchNumber().ToString("0000") + " " + m_licence.GetBatchMin().ToString("0000000000") + " " + m_licence.GetBatchMax().ToString("0000000000")
                Dim crc As Long = m_licence.SetCode(resp)

                ' If the licence still reports invalid after SetCode, the function exits without
                ' setting DialogResult, so the form stays open.
                If m_licence.IsValid(0) = 0 Then
                    MsgBox(m_ResMan.GetString("RES_ACTIVATION_FAILED"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION_FAILED_TITLE"))
                    Exit Sub
                End If
                MsgBox(m_ResMan.GetString("RES_ACTIVATION_SUCCESS_MSG"), MessageBoxIcon.Information, m_ResMan.GetString("RES_SUCCESS"))
                ' Setting DialogResult on a modal form closes it once this handler returns.
                Me.DialogResult = DialogResult.OK
            Else
                ' A successful HTTP call can still carry a refusal code in its body, and these are
                ' handled like the error codes above.
                Select Case resp
                    Case "AR_MISSING_MANDATORY_PARAMS"
                        MsgBox(m_ResMan.GetString("RES_AR_MISSING_MANDATORY_PARAMS"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case "AR_INVALID_KEY"
                        MsgBox(m_ResMan.GetString("RES_AR_INVALID_KEY"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case "AR_ALREADY_EXISTS"
                        MsgBox(m_ResMan.GetString("RES_AR_ALREADY_EXISTS"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case "AR_BANNED_SERIAL"
                        MsgBox(m_ResMan.GetString("RES_AR_BANNED_SERIAL"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION"))
                    Case Else
                        MsgBox(m_ResMan.GetString("RES_AR_ERROR") + " (resp=" + resp + ")", MessageBoxIcon.Information, m_ResMan.GetString("RES_ACTIVATION"))
                End Select
                Exit Sub
            End If

        Catch e1 As Exception
            Me.Cursor = Cursors.Default
            MsgBox(m_ResMan.GetString("RES_ACTIVATION_FAILED"), MessageBoxIcon.Exclamation, m_ResMan.GetString("RES_ACTIVATION_FAILED_TITLE"))
            Me.DialogResult = DialogResult.Abort
            Me.Close()
            Exit Sub
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Field initializers run before the constructor body, so the map exists when the constructor
    ''' fills it, even though it is declared last.
    ''' </summary>
    Private ReadOnly _colCountries As New Dictionary(Of String, String)


End Class
