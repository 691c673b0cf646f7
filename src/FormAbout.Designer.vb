<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnBuyNow As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)

    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAbout))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanelRegisted = New System.Windows.Forms.Panel()
        Me.LabelLicenseCIE = New System.Windows.Forms.Label()
        Me.LabelSerialNumber = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelLicenseName = New System.Windows.Forms.Label()
        Me.LabelLicensedTo = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ButOk = New System.Windows.Forms.Button()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.PanelDemo = New System.Windows.Forms.Panel()
        Me.LabelTimeBomb = New System.Windows.Forms.Label()
        Me.LabelTimeLeft = New System.Windows.Forms.Label()
        Me.btnBuyNow = New System.Windows.Forms.Button()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRegisted.SuspendLayout()
        Me.PanelDemo.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'PanelRegisted
        '
        Me.PanelRegisted.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRegisted.Controls.Add(Me.LabelLicenseCIE)
        Me.PanelRegisted.Controls.Add(Me.LabelSerialNumber)
        Me.PanelRegisted.Controls.Add(Me.Label6)
        Me.PanelRegisted.Controls.Add(Me.LabelLicenseName)
        resources.ApplyResources(Me.PanelRegisted, "PanelRegisted")
        Me.PanelRegisted.Name = "PanelRegisted"
        '
        'LabelLicenseCIE
        '
        resources.ApplyResources(Me.LabelLicenseCIE, "LabelLicenseCIE")
        Me.LabelLicenseCIE.Name = "LabelLicenseCIE"
        '
        'LabelSerialNumber
        '
        resources.ApplyResources(Me.LabelSerialNumber, "LabelSerialNumber")
        Me.LabelSerialNumber.Name = "LabelSerialNumber"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'LabelLicenseName
        '
        resources.ApplyResources(Me.LabelLicenseName, "LabelLicenseName")
        Me.LabelLicenseName.Name = "LabelLicenseName"
        '
        'LabelLicensedTo
        '
        resources.ApplyResources(Me.LabelLicensedTo, "LabelLicensedTo")
        Me.LabelLicensedTo.Name = "LabelLicensedTo"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'ButOk
        '
        resources.ApplyResources(Me.ButOk, "ButOk")
        Me.ButOk.Name = "ButOk"
        '
        'LabelVersion
        '
        resources.ApplyResources(Me.LabelVersion, "LabelVersion")
        Me.LabelVersion.Name = "LabelVersion"
        '
        'PanelDemo
        '
        Me.PanelDemo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDemo.Controls.Add(Me.LabelTimeBomb)
        Me.PanelDemo.Controls.Add(Me.LabelTimeLeft)
        resources.ApplyResources(Me.PanelDemo, "PanelDemo")
        Me.PanelDemo.Name = "PanelDemo"
        '
        'LabelTimeBomb
        '
        resources.ApplyResources(Me.LabelTimeBomb, "LabelTimeBomb")
        Me.LabelTimeBomb.Name = "LabelTimeBomb"
        '
        'LabelTimeLeft
        '
        resources.ApplyResources(Me.LabelTimeLeft, "LabelTimeLeft")
        Me.LabelTimeLeft.Name = "LabelTimeLeft"
        '
        'btnBuyNow
        '
        resources.ApplyResources(Me.btnBuyNow, "btnBuyNow")
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.UseCompatibleTextRendering = True
        '
        'LinkLabel3
        '
        resources.ApplyResources(Me.LinkLabel3, "LinkLabel3")
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.UseCompatibleTextRendering = True
        '
        'LinkLabel4
        '
        resources.ApplyResources(Me.LinkLabel4, "LinkLabel4")
        Me.LinkLabel4.ImageList = Me.ImageList1
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.UseCompatibleTextRendering = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'FormAbout
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnBuyNow)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButOk)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.LabelLicensedTo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelDemo)
        Me.Controls.Add(Me.PanelRegisted)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAbout"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRegisted.ResumeLayout(False)
        Me.PanelDemo.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ButOk As System.Windows.Forms.Button
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelLicenseCIE As System.Windows.Forms.Label
    Friend WithEvents LabelSerialNumber As System.Windows.Forms.Label
    Friend WithEvents LabelLicenseName As System.Windows.Forms.Label
    Friend WithEvents PanelRegisted As System.Windows.Forms.Panel
    Friend WithEvents PanelDemo As System.Windows.Forms.Panel
    Friend WithEvents LabelTimeLeft As System.Windows.Forms.Label
    Friend WithEvents LabelTimeBomb As System.Windows.Forms.Label
    Friend WithEvents LabelLicensedTo As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
