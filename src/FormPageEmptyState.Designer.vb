<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPageEmptyState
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPageEmptyState))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExistingProject = New System.Windows.Forms.Button()
        Me.btnCreateProject = New System.Windows.Forms.Button()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.lblWelcomeMC = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.lblWelcomeMC)
        Me.Panel1.Controls.Add(Me.btnExistingProject)
        Me.Panel1.Controls.Add(Me.btnCreateProject)
        Me.Panel1.Controls.Add(Me.lblWelcome)
        Me.Panel1.Name = "Panel1"
        '
        'btnExistingProject
        '
        resources.ApplyResources(Me.btnExistingProject, "btnExistingProject")
        Me.btnExistingProject.Name = "btnExistingProject"
        Me.btnExistingProject.UseVisualStyleBackColor = True
        '
        'btnCreateProject
        '
        resources.ApplyResources(Me.btnCreateProject, "btnCreateProject")
        Me.btnCreateProject.Name = "btnCreateProject"
        Me.btnCreateProject.UseVisualStyleBackColor = True
        '
        'lblWelcome
        '
        resources.ApplyResources(Me.lblWelcome, "lblWelcome")
        Me.lblWelcome.Name = "lblWelcome"
        '
        'lblWelcomeMC
        '
        resources.ApplyResources(Me.lblWelcomeMC, "lblWelcomeMC")
        Me.lblWelcomeMC.Name = "lblWelcomeMC"
        '
        'FormPageEmptyState
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.Name = "FormPageEmptyState"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExistingProject As System.Windows.Forms.Button
    Friend WithEvents btnCreateProject As System.Windows.Forms.Button
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents lblWelcomeMC As System.Windows.Forms.Label
End Class
