<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCDemoBar
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCDemoBar))
        Me.panMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblDaysLeft = New System.Windows.Forms.Label()
        Me.btnBuyNow = New System.Windows.Forms.Button()
        Me.lnkDALSATIX = New System.Windows.Forms.LinkLabel()
        Me.lnkHelp = New System.Windows.Forms.LinkLabel()
        Me.panClose = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.panMain.SuspendLayout()
        Me.panClose.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.lblDaysLeft)
        Me.panMain.Controls.Add(Me.btnBuyNow)
        Me.panMain.Controls.Add(Me.lnkDALSATIX)
        Me.panMain.Controls.Add(Me.lnkHelp)
        Me.panMain.Name = "panMain"
        '
        'lblDaysLeft
        '
        resources.ApplyResources(Me.lblDaysLeft, "lblDaysLeft")
        Me.lblDaysLeft.Name = "lblDaysLeft"
        '
        'btnBuyNow
        '
        resources.ApplyResources(Me.btnBuyNow, "btnBuyNow")
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.UseVisualStyleBackColor = True
        '
        'lnkDALSATIX
        '
        resources.ApplyResources(Me.lnkDALSATIX, "lnkDALSATIX")
        Me.lnkDALSATIX.Name = "lnkDALSATIX"
        Me.lnkDALSATIX.TabStop = True
        Me.lnkDALSATIX.UseCompatibleTextRendering = True
        '
        'lnkHelp
        '
        resources.ApplyResources(Me.lnkHelp, "lnkHelp")
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.UseCompatibleTextRendering = True
        '
        'panClose
        '
        resources.ApplyResources(Me.panClose, "panClose")
        Me.panClose.Controls.Add(Me.btnClose)
        Me.panClose.Name = "panClose"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'UCDemoBar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LemonChiffon
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panClose)
        Me.Name = "UCDemoBar"
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panClose.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panMain As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblDaysLeft As System.Windows.Forms.Label
    Friend WithEvents btnBuyNow As System.Windows.Forms.Button
    Friend WithEvents panClose As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lnkDALSATIX As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
End Class
