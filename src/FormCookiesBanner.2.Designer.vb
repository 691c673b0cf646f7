Partial Class FormCookiesBanner
  Inherits LMWebCreatorCommon.BaseForm

  'Formulaire remplace la méthode Dispose pour nettoyer la liste des composants.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Requise par le Concepteur Windows Form.

  'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
  'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
  'Ne la modifiez pas à l'aide de l'éditeur de code.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCookiesBanner))
    Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
    Me.PanButtons = New System.Windows.Forms.Panel()
    Me.ButOk = New System.Windows.Forms.Button()
    Me.PanSpacer = New System.Windows.Forms.Panel()
    Me.LnkCookiesHelp = New System.Windows.Forms.LinkLabel()
    Me.ButCancel = New System.Windows.Forms.Button()
    Me.PanConfig = New System.Windows.Forms.Panel()
    Me.TxtEditCookiesToolip = New System.Windows.Forms.TextBox()
    Me.LblEditCookiesTooltip = New System.Windows.Forms.Label()
    Me.ComboEditCookies = New System.Windows.Forms.ComboBox()
    Me.LblEditCookies = New System.Windows.Forms.Label()
    Me.LblBannerPage = New System.Windows.Forms.Label()
    Me.ChkShowOnEveryPage = New System.Windows.Forms.CheckBox()
    Me.ButRemovePageCookiesBanner = New System.Windows.Forms.Button()
    Me.ButChoosePageCookiesBanner = New System.Windows.Forms.Button()
    Me.TxtPageCookiesBanner = New LMUtilRes11.LMPathBox()
    Me.PanErrors = New System.Windows.Forms.Panel()
    Me.LabelError = New System.Windows.Forms.Label()
    Me.PanButtons.SuspendLayout()
    Me.PanConfig.SuspendLayout()
    Me.PanErrors.SuspendLayout()
    Me.SuspendLayout()
    '
    'ImageUtilList
    '
    Me.ImageUtilList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
    Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageUtilList.TransparentColor = System.Drawing.Color.Fuchsia
    Me.ImageUtilList.Images.SetKeyName(0, "")
    Me.ImageUtilList.Images.SetKeyName(1, "")
    Me.ImageUtilList.Images.SetKeyName(2, "")
    Me.ImageUtilList.Images.SetKeyName(3, "")
    Me.ImageUtilList.Images.SetKeyName(4, "")
    Me.ImageUtilList.Images.SetKeyName(5, "")
    Me.ImageUtilList.Images.SetKeyName(6, "link url.bmp")
    '
    'PanButtons
    '
    Me.PanButtons.Controls.Add(Me.ButOk)
    Me.PanButtons.Controls.Add(Me.PanSpacer)
    Me.PanButtons.Controls.Add(Me.LnkCookiesHelp)
    Me.PanButtons.Controls.Add(Me.ButCancel)
    resources.ApplyResources(Me.PanButtons, "PanButtons")
    Me.PanButtons.Name = "PanButtons"
    '
    'ButOk
    '
    resources.ApplyResources(Me.ButOk, "ButOk")
    Me.ButOk.Name = "ButOk"
    '
    'PanSpacer
    '
    resources.ApplyResources(Me.PanSpacer, "PanSpacer")
    Me.PanSpacer.Name = "PanSpacer"
    '
    'LnkCookiesHelp
    '
    resources.ApplyResources(Me.LnkCookiesHelp, "LnkCookiesHelp")
    Me.LnkCookiesHelp.Name = "LnkCookiesHelp"
    Me.LnkCookiesHelp.TabStop = True
    '
    'ButCancel
    '
    Me.ButCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    resources.ApplyResources(Me.ButCancel, "ButCancel")
    Me.ButCancel.Name = "ButCancel"
    '
    'PanConfig
    '
    Me.PanConfig.Controls.Add(Me.TxtEditCookiesToolip)
    Me.PanConfig.Controls.Add(Me.LblEditCookiesTooltip)
    Me.PanConfig.Controls.Add(Me.ComboEditCookies)
    Me.PanConfig.Controls.Add(Me.LblEditCookies)
    Me.PanConfig.Controls.Add(Me.LblBannerPage)
    Me.PanConfig.Controls.Add(Me.ChkShowOnEveryPage)
    Me.PanConfig.Controls.Add(Me.ButRemovePageCookiesBanner)
    Me.PanConfig.Controls.Add(Me.ButChoosePageCookiesBanner)
    Me.PanConfig.Controls.Add(Me.TxtPageCookiesBanner)
    resources.ApplyResources(Me.PanConfig, "PanConfig")
    Me.PanConfig.Name = "PanConfig"
    '
    'TxtEditCookiesToolip
    '
    resources.ApplyResources(Me.TxtEditCookiesToolip, "TxtEditCookiesToolip")
    Me.TxtEditCookiesToolip.Name = "TxtEditCookiesToolip"
    '
    'LblEditCookiesTooltip
    '
    resources.ApplyResources(Me.LblEditCookiesTooltip, "LblEditCookiesTooltip")
    Me.LblEditCookiesTooltip.Name = "LblEditCookiesTooltip"
    '
    'ComboEditCookies
    '
    Me.ComboEditCookies.DisplayMember = "Value"
    Me.ComboEditCookies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboEditCookies.FormattingEnabled = True
    resources.ApplyResources(Me.ComboEditCookies, "ComboEditCookies")
    Me.ComboEditCookies.Name = "ComboEditCookies"
    Me.ComboEditCookies.ValueMember = "Key"
    '
    'LblEditCookies
    '
    resources.ApplyResources(Me.LblEditCookies, "LblEditCookies")
    Me.LblEditCookies.Name = "LblEditCookies"
    '
    'LblBannerPage
    '
    resources.ApplyResources(Me.LblBannerPage, "LblBannerPage")
    Me.LblBannerPage.Name = "LblBannerPage"
    '
    'ChkShowOnEveryPage
    '
    resources.ApplyResources(Me.ChkShowOnEveryPage, "ChkShowOnEveryPage")
    Me.ChkShowOnEveryPage.Name = "ChkShowOnEveryPage"
    Me.ChkShowOnEveryPage.UseVisualStyleBackColor = True
    '
    'ButRemovePageCookiesBanner
    '
    resources.ApplyResources(Me.ButRemovePageCookiesBanner, "ButRemovePageCookiesBanner")
    Me.ButRemovePageCookiesBanner.ImageList = Me.ImageUtilList
    Me.ButRemovePageCookiesBanner.Name = "ButRemovePageCookiesBanner"
    '
    'ButChoosePageCookiesBanner
    '
    resources.ApplyResources(Me.ButChoosePageCookiesBanner, "ButChoosePageCookiesBanner")
    Me.ButChoosePageCookiesBanner.ImageList = Me.ImageUtilList
    Me.ButChoosePageCookiesBanner.Name = "ButChoosePageCookiesBanner"
    '
    'TxtPageCookiesBanner
    '
    resources.ApplyResources(Me.TxtPageCookiesBanner, "TxtPageCookiesBanner")
    Me.TxtPageCookiesBanner.Name = "TxtPageCookiesBanner"
    '
    'PanErrors
    '
    resources.ApplyResources(Me.PanErrors, "PanErrors")
    Me.PanErrors.Controls.Add(Me.LabelError)
    Me.PanErrors.Name = "PanErrors"
    '
    'LabelError
    '
    resources.ApplyResources(Me.LabelError, "LabelError")
    Me.LabelError.ForeColor = System.Drawing.Color.Red
    Me.LabelError.Name = "LabelError"
    '
    'FormCookiesBanner
    '
    Me.AcceptButton = Me.ButOk
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.ButCancel
    Me.Controls.Add(Me.PanButtons)
    Me.Controls.Add(Me.PanErrors)
    Me.Controls.Add(Me.PanConfig)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FormCookiesBanner"
    Me.PanButtons.ResumeLayout(False)
    Me.PanConfig.ResumeLayout(False)
    Me.PanConfig.PerformLayout()
    Me.PanErrors.ResumeLayout(False)
    Me.PanErrors.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
