<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAskDownloadUpdate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAskDownloadUpdate))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboxDontCheckUpdate = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DetailsButton = New System.Windows.Forms.Button()
        Me.messageLabel = New System.Windows.Forms.Label()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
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
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DetailsButton)
        Me.Panel2.Controls.Add(Me.messageLabel)
        Me.Panel2.Controls.Add(Me.NoButton)
        Me.Panel2.Controls.Add(Me.YesButton)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'DetailsButton
        '
        resources.ApplyResources(Me.DetailsButton, "DetailsButton")
        Me.DetailsButton.Name = "DetailsButton"
        Me.DetailsButton.UseVisualStyleBackColor = True
        '
        'messageLabel
        '
        resources.ApplyResources(Me.messageLabel, "messageLabel")
        Me.messageLabel.Name = "messageLabel"
        '
        'NoButton
        '
        resources.ApplyResources(Me.NoButton, "NoButton")
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoButton.Name = "NoButton"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'YesButton
        '
        resources.ApplyResources(Me.YesButton, "YesButton")
        Me.YesButton.Name = "YesButton"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'FormAskDownloadUpdate
        '
        Me.AcceptButton = Me.YesButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.NoButton
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FormAskDownloadUpdate"
        Me.ShowIcon = False
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboxDontCheckUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents YesButton As System.Windows.Forms.Button
    Friend WithEvents messageLabel As System.Windows.Forms.Label
    Friend WithEvents DetailsButton As System.Windows.Forms.Button
End Class
