<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCAppStatusBar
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

    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanelMousePos As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanelObjSize As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanelLink As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarProject As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPageFilename As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPagename As System.Windows.Forms.StatusBarPanel

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCAppStatusBar))
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanelMousePos = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanelObjSize = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanelLink = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarProject = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPageFilename = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPagename = New System.Windows.Forms.StatusBarPanel()
        Me.RunningTasks = New System.Windows.Forms.StatusBarPanel()
        CType(Me.StatusBarPanelMousePos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanelObjSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanelLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarProject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPageFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPagename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RunningTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusBar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusBar1.Location = New System.Drawing.Point(0, 0)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanelMousePos, Me.StatusBarPanelObjSize, Me.StatusBarPanelLink, Me.StatusBarProject, Me.StatusBarPageFilename, Me.StatusBarPagename, Me.RunningTasks})
        Me.StatusBar1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(935, 43)
        Me.StatusBar1.TabIndex = 0
        Me.StatusBar1.Text = "UCAppStatusBar"
        resources.ApplyResources(Me.StatusBar1, "StatusBar1")
        '
        'StatusBarPanelMousePos
        '
        Me.StatusBarPanelMousePos.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanelMousePos.Name = "StatusBarPanelMousePos"
        Me.StatusBarPanelMousePos.Width = 10
        resources.ApplyResources(Me.StatusBarPanelMousePos, "StatusBarPanelMousePos")
        '
        'StatusBarPanelObjSize
        '
        Me.StatusBarPanelObjSize.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanelObjSize.Name = "StatusBarPanelObjSize"
        Me.StatusBarPanelObjSize.Width = 10
        resources.ApplyResources(Me.StatusBarPanelObjSize, "StatusBarPanelObjSize")
        '
        'StatusBarPanelLink
        '
        Me.StatusBarPanelLink.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanelLink.Name = "StatusBarPanelLink"
        Me.StatusBarPanelLink.Width = 10
        resources.ApplyResources(Me.StatusBarPanelLink, "StatusBarPanelLink")
        '
        'StatusBarProject
        '
        Me.StatusBarProject.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarProject.Name = "StatusBarProject"
        Me.StatusBarProject.Width = 262
        resources.ApplyResources(Me.StatusBarProject, "StatusBarProject")
        '
        'StatusBarPageFilename
        '
        Me.StatusBarPageFilename.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPageFilename.Name = "StatusBarPageFilename"
        Me.StatusBarPageFilename.Width = 262
        resources.ApplyResources(Me.StatusBarPageFilename, "StatusBarPageFilename")
        '
        'StatusBarPagename
        '
        Me.StatusBarPagename.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPagename.Name = "StatusBarPagename"
        Me.StatusBarPagename.Width = 262
        resources.ApplyResources(Me.StatusBarPagename, "StatusBarPagename")
        '
        'RunningTasks
        '
        Me.RunningTasks.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.RunningTasks.Name = "RunningTasks"
        Me.RunningTasks.Width = 10
        resources.ApplyResources(Me.RunningTasks, "RunningTasks")
        '
        'UCAppStatusBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatusBar1)
        Me.Name = "UCAppStatusBar"
        Me.Size = New System.Drawing.Size(935, 43)
        resources.ApplyResources(Me, "$this")
        CType(Me.StatusBarPanelMousePos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanelObjSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanelLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarProject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPageFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPagename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RunningTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RunningTasks As StatusBarPanel
End Class
