Partial Class FormRegister
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CheckOptin As System.Windows.Forms.CheckBox 'LMControl Notstatic
    Friend WithEvents Label1 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label2 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label3 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label4 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label5 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label7 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label8 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label9 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents ButCancel As System.Windows.Forms.Button
    Friend WithEvents ButOK As System.Windows.Forms.Button
    Friend WithEvents TextName As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextCIE As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextSERIALNO1 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextSERIALNO2 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextSERIALNO3 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextAKEY1 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextAKEY2 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextAKEY3 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents ButBuyNow As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label10 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label11 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label12 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label13 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label14 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label15 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label16 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents Label17 As System.Windows.Forms.Label 'LMControl Notstatic
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox 'LMControl Notstatic
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox 'LMControl Notstatic
    Friend WithEvents TextEmail As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextFirstName As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextAddr1 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextAddr2 As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextCity As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextState As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextZIP As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents cboCountry As System.Windows.Forms.ComboBox 'LMControl Notstatic
    Friend WithEvents TextPhone As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents TextFax As System.Windows.Forms.TextBox 'LMControl Notstatic
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRegister))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.TextCIE = New System.Windows.Forms.TextBox()
        Me.TextSERIALNO1 = New System.Windows.Forms.TextBox()
        Me.TextSERIALNO2 = New System.Windows.Forms.TextBox()
        Me.TextAKEY1 = New System.Windows.Forms.TextBox()
        Me.TextAKEY2 = New System.Windows.Forms.TextBox()
        Me.TextSERIALNO3 = New System.Windows.Forms.TextBox()
        Me.TextAKEY3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ButCancel = New System.Windows.Forms.Button()
        Me.ButOK = New System.Windows.Forms.Button()
        Me.ButBuyNow = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextEmail = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextFirstName = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextAddr1 = New System.Windows.Forms.TextBox()
        Me.TextAddr2 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextCity = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextState = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextZIP = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboCountry = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextPhone = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextFax = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.CheckOptin = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Font = Nothing
        Me.Label4.Name = "Label4"
        '
        'TextName
        '
        Me.TextName.AccessibleDescription = Nothing
        Me.TextName.AccessibleName = Nothing
        resources.ApplyResources(Me.TextName, "TextName")
        Me.TextName.BackColor = System.Drawing.SystemColors.Info
        Me.TextName.BackgroundImage = Nothing
        Me.TextName.Font = Nothing
        Me.TextName.Name = "TextName"
        '
        'TextCIE
        '
        Me.TextCIE.AccessibleDescription = Nothing
        Me.TextCIE.AccessibleName = Nothing
        resources.ApplyResources(Me.TextCIE, "TextCIE")
        Me.TextCIE.BackgroundImage = Nothing
        Me.TextCIE.Font = Nothing
        Me.TextCIE.Name = "TextCIE"
        '
        'TextSERIALNO1
        '
        Me.TextSERIALNO1.AccessibleDescription = Nothing
        Me.TextSERIALNO1.AccessibleName = Nothing
        resources.ApplyResources(Me.TextSERIALNO1, "TextSERIALNO1")
        Me.TextSERIALNO1.BackColor = System.Drawing.SystemColors.Info
        Me.TextSERIALNO1.BackgroundImage = Nothing
        Me.TextSERIALNO1.Font = Nothing
        Me.TextSERIALNO1.Name = "TextSERIALNO1"
        '
        'TextSERIALNO2
        '
        Me.TextSERIALNO2.AccessibleDescription = Nothing
        Me.TextSERIALNO2.AccessibleName = Nothing
        resources.ApplyResources(Me.TextSERIALNO2, "TextSERIALNO2")
        Me.TextSERIALNO2.BackColor = System.Drawing.SystemColors.Info
        Me.TextSERIALNO2.BackgroundImage = Nothing
        Me.TextSERIALNO2.Font = Nothing
        Me.TextSERIALNO2.Name = "TextSERIALNO2"
        '
        'TextAKEY1
        '
        Me.TextAKEY1.AccessibleDescription = Nothing
        Me.TextAKEY1.AccessibleName = Nothing
        resources.ApplyResources(Me.TextAKEY1, "TextAKEY1")
        Me.TextAKEY1.BackColor = System.Drawing.SystemColors.Info
        Me.TextAKEY1.BackgroundImage = Nothing
        Me.TextAKEY1.Font = Nothing
        Me.TextAKEY1.Name = "TextAKEY1"
        '
        'TextAKEY2
        '
        Me.TextAKEY2.AccessibleDescription = Nothing
        Me.TextAKEY2.AccessibleName = Nothing
        resources.ApplyResources(Me.TextAKEY2, "TextAKEY2")
        Me.TextAKEY2.BackColor = System.Drawing.SystemColors.Info
        Me.TextAKEY2.BackgroundImage = Nothing
        Me.TextAKEY2.Font = Nothing
        Me.TextAKEY2.Name = "TextAKEY2"
        '
        'TextSERIALNO3
        '
        Me.TextSERIALNO3.AccessibleDescription = Nothing
        Me.TextSERIALNO3.AccessibleName = Nothing
        resources.ApplyResources(Me.TextSERIALNO3, "TextSERIALNO3")
        Me.TextSERIALNO3.BackColor = System.Drawing.SystemColors.Info
        Me.TextSERIALNO3.BackgroundImage = Nothing
        Me.TextSERIALNO3.Font = Nothing
        Me.TextSERIALNO3.Name = "TextSERIALNO3"
        '
        'TextAKEY3
        '
        Me.TextAKEY3.AccessibleDescription = Nothing
        Me.TextAKEY3.AccessibleName = Nothing
        resources.ApplyResources(Me.TextAKEY3, "TextAKEY3")
        Me.TextAKEY3.BackColor = System.Drawing.SystemColors.Info
        Me.TextAKEY3.BackgroundImage = Nothing
        Me.TextAKEY3.Font = Nothing
        Me.TextAKEY3.Name = "TextAKEY3"
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = Nothing
        Me.Label5.AccessibleName = Nothing
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label7
        '
        Me.Label7.AccessibleDescription = Nothing
        Me.Label7.AccessibleName = Nothing
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        Me.Label8.AccessibleDescription = Nothing
        Me.Label8.AccessibleName = Nothing
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        Me.Label9.AccessibleDescription = Nothing
        Me.Label9.AccessibleName = Nothing
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'ButCancel
        '
        Me.ButCancel.AccessibleDescription = Nothing
        Me.ButCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.ButCancel, "ButCancel")
        Me.ButCancel.BackgroundImage = Nothing
        Me.ButCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButCancel.Font = Nothing
        Me.ButCancel.Name = "ButCancel"
        '
        'ButOK
        '
        Me.ButOK.AccessibleDescription = Nothing
        Me.ButOK.AccessibleName = Nothing
        resources.ApplyResources(Me.ButOK, "ButOK")
        Me.ButOK.BackgroundImage = Nothing
        Me.ButOK.Font = Nothing
        Me.ButOK.Name = "ButOK"
        '
        'ButBuyNow
        '
        Me.ButBuyNow.AccessibleDescription = Nothing
        Me.ButBuyNow.AccessibleName = Nothing
        resources.ApplyResources(Me.ButBuyNow, "ButBuyNow")
        Me.ButBuyNow.BackgroundImage = Nothing
        Me.ButBuyNow.Font = Nothing
        Me.ButBuyNow.Name = "ButBuyNow"
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = Nothing
        Me.Label6.AccessibleName = Nothing
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Font = Nothing
        Me.Label6.Name = "Label6"
        '
        'TextEmail
        '
        Me.TextEmail.AccessibleDescription = Nothing
        Me.TextEmail.AccessibleName = Nothing
        resources.ApplyResources(Me.TextEmail, "TextEmail")
        Me.TextEmail.BackColor = System.Drawing.SystemColors.Info
        Me.TextEmail.BackgroundImage = Nothing
        Me.TextEmail.Font = Nothing
        Me.TextEmail.Name = "TextEmail"
        '
        'Label10
        '
        Me.Label10.AccessibleDescription = Nothing
        Me.Label10.AccessibleName = Nothing
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Font = Nothing
        Me.Label10.Name = "Label10"
        '
        'TextFirstName
        '
        Me.TextFirstName.AccessibleDescription = Nothing
        Me.TextFirstName.AccessibleName = Nothing
        resources.ApplyResources(Me.TextFirstName, "TextFirstName")
        Me.TextFirstName.BackColor = System.Drawing.SystemColors.Info
        Me.TextFirstName.BackgroundImage = Nothing
        Me.TextFirstName.Font = Nothing
        Me.TextFirstName.Name = "TextFirstName"
        '
        'Label11
        '
        Me.Label11.AccessibleDescription = Nothing
        Me.Label11.AccessibleName = Nothing
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Font = Nothing
        Me.Label11.Name = "Label11"
        '
        'TextAddr1
        '
        Me.TextAddr1.AccessibleDescription = Nothing
        Me.TextAddr1.AccessibleName = Nothing
        resources.ApplyResources(Me.TextAddr1, "TextAddr1")
        Me.TextAddr1.BackgroundImage = Nothing
        Me.TextAddr1.Font = Nothing
        Me.TextAddr1.Name = "TextAddr1"
        '
        'TextAddr2
        '
        Me.TextAddr2.AccessibleDescription = Nothing
        Me.TextAddr2.AccessibleName = Nothing
        resources.ApplyResources(Me.TextAddr2, "TextAddr2")
        Me.TextAddr2.BackgroundImage = Nothing
        Me.TextAddr2.Font = Nothing
        Me.TextAddr2.Name = "TextAddr2"
        '
        'Label12
        '
        Me.Label12.AccessibleDescription = Nothing
        Me.Label12.AccessibleName = Nothing
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Font = Nothing
        Me.Label12.Name = "Label12"
        '
        'TextCity
        '
        Me.TextCity.AccessibleDescription = Nothing
        Me.TextCity.AccessibleName = Nothing
        resources.ApplyResources(Me.TextCity, "TextCity")
        Me.TextCity.BackgroundImage = Nothing
        Me.TextCity.Font = Nothing
        Me.TextCity.Name = "TextCity"
        '
        'Label13
        '
        Me.Label13.AccessibleDescription = Nothing
        Me.Label13.AccessibleName = Nothing
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Font = Nothing
        Me.Label13.Name = "Label13"
        '
        'TextState
        '
        Me.TextState.AccessibleDescription = Nothing
        Me.TextState.AccessibleName = Nothing
        resources.ApplyResources(Me.TextState, "TextState")
        Me.TextState.BackgroundImage = Nothing
        Me.TextState.Font = Nothing
        Me.TextState.Name = "TextState"
        '
        'Label14
        '
        Me.Label14.AccessibleDescription = Nothing
        Me.Label14.AccessibleName = Nothing
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Font = Nothing
        Me.Label14.Name = "Label14"
        '
        'TextZIP
        '
        Me.TextZIP.AccessibleDescription = Nothing
        Me.TextZIP.AccessibleName = Nothing
        resources.ApplyResources(Me.TextZIP, "TextZIP")
        Me.TextZIP.BackgroundImage = Nothing
        Me.TextZIP.Font = Nothing
        Me.TextZIP.Name = "TextZIP"
        '
        'Label15
        '
        Me.Label15.AccessibleDescription = Nothing
        Me.Label15.AccessibleName = Nothing
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Font = Nothing
        Me.Label15.Name = "Label15"
        '
        'cboCountry
        '
        Me.cboCountry.AccessibleDescription = Nothing
        Me.cboCountry.AccessibleName = Nothing
        resources.ApplyResources(Me.cboCountry, "cboCountry")
        Me.cboCountry.BackgroundImage = Nothing
        Me.cboCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountry.Font = Nothing
        Me.cboCountry.Name = "cboCountry"
        Me.cboCountry.Sorted = True
        '
        'Label16
        '
        Me.Label16.AccessibleDescription = Nothing
        Me.Label16.AccessibleName = Nothing
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Font = Nothing
        Me.Label16.Name = "Label16"
        '
        'TextPhone
        '
        Me.TextPhone.AccessibleDescription = Nothing
        Me.TextPhone.AccessibleName = Nothing
        resources.ApplyResources(Me.TextPhone, "TextPhone")
        Me.TextPhone.BackgroundImage = Nothing
        Me.TextPhone.Font = Nothing
        Me.TextPhone.Name = "TextPhone"
        '
        'Label17
        '
        Me.Label17.AccessibleDescription = Nothing
        Me.Label17.AccessibleName = Nothing
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Font = Nothing
        Me.Label17.Name = "Label17"
        '
        'TextFax
        '
        Me.TextFax.AccessibleDescription = Nothing
        Me.TextFax.AccessibleName = Nothing
        resources.ApplyResources(Me.TextFax, "TextFax")
        Me.TextFax.BackgroundImage = Nothing
        Me.TextFax.Font = Nothing
        Me.TextFax.Name = "TextFax"
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.LinkLabel2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TextFirstName)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextName)
        Me.GroupBox1.Controls.Add(Me.TextSERIALNO1)
        Me.GroupBox1.Controls.Add(Me.TextEmail)
        Me.GroupBox1.Controls.Add(Me.TextAKEY1)
        Me.GroupBox1.Controls.Add(Me.TextAKEY2)
        Me.GroupBox1.Controls.Add(Me.TextSERIALNO3)
        Me.GroupBox1.Controls.Add(Me.TextAKEY3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TextSERIALNO2)
        Me.GroupBox1.Controls.Add(Me.ButBuyNow)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CheckOptin)
        Me.GroupBox1.Font = Nothing
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AccessibleDescription = Nothing
        Me.LinkLabel2.AccessibleName = Nothing
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.Font = Nothing
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.UseCompatibleTextRendering = True
        '
        'CheckOptin
        '
        Me.CheckOptin.AccessibleDescription = Nothing
        Me.CheckOptin.AccessibleName = Nothing
        resources.ApplyResources(Me.CheckOptin, "CheckOptin")
        Me.CheckOptin.BackgroundImage = Nothing
        Me.CheckOptin.Checked = True
        Me.CheckOptin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckOptin.Font = Nothing
        Me.CheckOptin.Name = "CheckOptin"
        Me.CheckOptin.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleDescription = Nothing
        Me.GroupBox2.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackgroundImage = Nothing
        Me.GroupBox2.Controls.Add(Me.TextCity)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.cboCountry)
        Me.GroupBox2.Controls.Add(Me.TextAddr1)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.TextFax)
        Me.GroupBox2.Controls.Add(Me.TextZIP)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.TextCIE)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TextAddr2)
        Me.GroupBox2.Controls.Add(Me.TextPhone)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.TextState)
        Me.GroupBox2.Font = Nothing
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AccessibleDescription = Nothing
        Me.LinkLabel1.AccessibleName = Nothing
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.Font = Nothing
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.UseCompatibleTextRendering = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10000
        '
        'FormRegister
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButOK)
        Me.Controls.Add(Me.ButCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRegister"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
