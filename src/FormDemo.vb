' Paints the remaining day count onto a picture box and offers three actions: activation, buying,
' and continuing or closing. The constructor picks the title resource set by CoreCtx.IsMobile and
' fills the label texts. The stored licence is queried again on each paint and each click. On
' mobile the labels are hidden, their text is painted onto PictureBox1, and clicks there reach the
' label handlers by hit-testing.
Imports LMWebCreatorCommon
Imports LMHypAppWrp11
Imports LMHypKernelWrp11


Public Class FormDemo

  Private m_pbFont As Font = Nothing
  Private m_lic As CLMLicence
  Private m_kernel As CLMKernel
  ''' <summary>
  ''' Supplies the label and day-count strings, while m_ResMan2 supplies only the title and
  ''' m_ResManApp is only passed on to the activation form.
  ''' </summary>
  Private m_ResMan As New Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
  Private m_ResMan2 As Resources.ResourceManager
  Private m_ResManApp As Resources.ResourceManager
  Private m_lang As String


  Public Sub New(lic As CLMLicence, kern As CLMKernel, lang As String, resManApp As Resources.ResourceManager)
    ' This call is required by the designer.
    InitializeComponent()

    m_ResManApp = resManApp
    m_kernel = kern
    m_lang = lang
    ' Mobile builds also load mobile.ico from the executable's folder, so that file must exist
    ' there.
    If CoreCtx.IsMobile Then
      m_ResMan2 = New Resources.ResourceManager("QuaroTor.mobilecreator", Me.GetType().Assembly)
      Dim fi As IO.FileInfo = New IO.FileInfo(Application.ExecutablePath)
      Me.Icon = New Icon(fi.Directory.FullName & "\mobile.ico")
    Else
      m_ResMan2 = New Resources.ResourceManager("QuaroTor.webcreator", Me.GetType().Assembly)
    End If
    Me.Text = m_ResMan2.GetString("RES_APPNAME")

    ' Add any initialization after the InitializeComponent() call.
    m_pbFont = New Font(New FontFamily("Arial"), 16, FontStyle.Regular, GraphicsUnit.Pixel)
    m_lic = lic
    LabelActivate.Text = m_ResMan.GetString("RES_ACTIVATION")
    LabelBuyNow.Text = m_ResMan.GetString("RES_BUYNOWTEXT")
    ' Both sides of And are evaluated; the label reads continue only when IsValid(1) returns 0 and
    ' at least one day remains, and close otherwise.
    If lic.IsValid(1) = 0 And lic.getDaysLeft > 0 Then
      LabelContinue.Text = m_ResMan.GetString("RES_CONTINUE")
    Else
      LabelContinue.Text = m_ResMan.GetString("RES_CLOSE")
    End If
    ' The labels keep their place while hidden, because their Bounds are still used for
    ' hit-testing and for painting their text.
    If CoreCtx.IsMobile Then
      PictureBox1.Image = PictureBox2.Image
      LabelActivate.Visible = False
      LabelBuyNow.Visible = False
      LabelContinue.Visible = False
    End If
  End Sub


  Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
    If CoreCtx.IsMobile Then
      ' Clicks are mapped to a label by testing the cursor point against each label's Bounds, so
      ' overlapping labels would fire several handlers.
      Dim pt As Point = PictureBox1.PointToClient(MousePosition)
      If LabelActivate.Bounds.Contains(pt) Then LabelActivate_Click(Nothing, Nothing)
      If LabelBuyNow.Bounds.Contains(pt) Then Label2_Click(Nothing, Nothing)
      If LabelContinue.Bounds.Contains(pt) Then Label3_Click(Nothing, Nothing)
    End If
  End Sub

  Private Sub PictureBox1_MouseMove(sender As Object, e As EventArgs) Handles PictureBox1.MouseMove
    Dim pt As Point = PictureBox1.PointToClient(MousePosition)
    If CoreCtx.IsMobile Then
      If LabelActivate.Bounds.Contains(pt) Or LabelBuyNow.Bounds.Contains(pt) Or LabelContinue.Bounds.Contains(pt) Then PictureBox1.Cursor = Cursors.Hand Else PictureBox1.Cursor = Cursors.Default
    End If
  End Sub

  Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
    e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
    If m_lic.getDaysLeft > 0 Then
      ' With 5 days left this draws RES_DAYSLEFT1 + "5" + RES_DAYSLEFT2 at x 10, y 255; at zero or
      ' fewer days, RES_DAYSLEFT3 is drawn at x 32 instead.
      e.Graphics.DrawString(m_ResMan.GetString("RES_DAYSLEFT1") + m_lic.getDaysLeft.ToString + m_ResMan.GetString("RES_DAYSLEFT2"), m_pbFont, Brushes.Black, 10, 255)
    Else
      e.Graphics.DrawString(m_ResMan.GetString("RES_DAYSLEFT3"), m_pbFont, Brushes.Black, 32, 255)
    End If
    If CoreCtx.IsMobile Then
      Dim sf As New StringFormat
      sf.Alignment = StringAlignment.Center
      sf.LineAlignment = StringAlignment.Center
      ' All three texts use LabelActivate's font, centred in each label's rectangle.
      e.Graphics.DrawString(LabelActivate.Text, LabelActivate.Font, Brushes.White, LabelActivate.Bounds, sf)
      e.Graphics.DrawString(LabelBuyNow.Text, LabelActivate.Font, Brushes.White, LabelBuyNow.Bounds, sf)
      e.Graphics.DrawString(LabelContinue.Text, LabelActivate.Font, Brushes.White, LabelContinue.Bounds, sf)
    End If
  End Sub

  Private Sub LabelActivate_Click(sender As Object, e As EventArgs) Handles LabelActivate.Click
    Dim f As FormActivation2 = New FormActivation2(m_lic, m_kernel, m_ResManApp)
    f.ShowDialog()
    ' After the activation dialog closes, a valid licence sets OK, which ends this form's dialog.
    If m_lic.IsValid(0) Then
      Me.DialogResult = DialogResult.OK
    End If
  End Sub

  Private Sub Label2_Click(sender As Object, e As EventArgs) Handles LabelBuyNow.Click
    Dim s As String = VBHelpers.GetBuyNowUrl()
    Dim cntr = "us"
    ' m_lang needs at least two characters, and any code other than fr sends countrycode=us.
    If m_lang.Substring(0, 2) = "fr" Then cntr = "fr"
    VBHelpers.FireURL(s + ("&countrycode=" + cntr))
  End Sub

  Private Sub Label3_Click(sender As Object, e As EventArgs) Handles LabelContinue.Click
    ' Only the day count decides the result here, not IsValid.
    If m_lic.getDaysLeft > 0 Then
      Me.DialogResult = Windows.Forms.DialogResult.OK
    Else
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End If
  End Sub

End Class
