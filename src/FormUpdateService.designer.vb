<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUpdateService
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUpdateService))
        Me.UpdateServiceWebBrowser = New System.Windows.Forms.WebBrowser()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboxDontCheckUpdate = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UpdateServiceWebBrowser
        '
        resources.ApplyResources(Me.UpdateServiceWebBrowser, "UpdateServiceWebBrowser")
        Me.UpdateServiceWebBrowser.Name = "UpdateServiceWebBrowser"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboxDontCheckUpdate)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'cboxDontCheckUpdate
        '
        resources.ApplyResources(Me.cboxDontCheckUpdate, "cboxDontCheckUpdate")
        Me.cboxDontCheckUpdate.Name = "cboxDontCheckUpdate"
        Me.cboxDontCheckUpdate.UseVisualStyleBackColor = True
        '
        'FormUpdateService
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UpdateServiceWebBrowser)
        Me.Name = "FormUpdateService"
        Me.ShowIcon = False
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UpdateServiceWebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboxDontCheckUpdate As System.Windows.Forms.CheckBox
End Class
