<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSiteOptimizationNew
    Inherits LMWebCreatorCommon.Forms.BaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSiteOptimizationNew))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ButCancel = New System.Windows.Forms.Button
        Me.ButClose = New System.Windows.Forms.Button
        Me.ButSelectAll = New System.Windows.Forms.Button
        Me.ButUnSelectAll = New System.Windows.Forms.Button
        Me.ButDelete = New System.Windows.Forms.Button
        Me.TDelete = New System.Windows.Forms.Label
        Me.TVerify = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PanelInfo = New System.Windows.Forms.Panel
        Me.LabelReadOnly = New System.Windows.Forms.Label
        Me.TTerminated = New System.Windows.Forms.Label
        Me.TInfo = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CheckedListBox1)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        resources.ApplyResources(Me.CheckedListBox1, "CheckedListBox1")
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Sorted = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.ButSelectAll)
        Me.Panel2.Controls.Add(Me.ButUnSelectAll)
        Me.Panel2.Controls.Add(Me.ButDelete)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ButCancel)
        Me.Panel3.Controls.Add(Me.ButClose)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'ButCancel
        '
        Me.ButCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.ButCancel, "ButCancel")
        Me.ButCancel.Name = "ButCancel"
        '
        'ButClose
        '
        resources.ApplyResources(Me.ButClose, "ButClose")
        Me.ButClose.Name = "ButClose"
        '
        'ButSelectAll
        '
        resources.ApplyResources(Me.ButSelectAll, "ButSelectAll")
        Me.ButSelectAll.Name = "ButSelectAll"
        Me.ButSelectAll.UseVisualStyleBackColor = True
        '
        'ButUnSelectAll
        '
        resources.ApplyResources(Me.ButUnSelectAll, "ButUnSelectAll")
        Me.ButUnSelectAll.Name = "ButUnSelectAll"
        Me.ButUnSelectAll.UseVisualStyleBackColor = True
        '
        'ButDelete
        '
        resources.ApplyResources(Me.ButDelete, "ButDelete")
        Me.ButDelete.Name = "ButDelete"
        Me.ButDelete.UseVisualStyleBackColor = True
        '
        'TDelete
        '
        resources.ApplyResources(Me.TDelete, "TDelete")
        Me.TDelete.Name = "TDelete"
        '
        'TVerify
        '
        resources.ApplyResources(Me.TVerify, "TVerify")
        Me.TVerify.Name = "TVerify"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'PanelInfo
        '
        Me.PanelInfo.Controls.Add(Me.LabelReadOnly)
        Me.PanelInfo.Controls.Add(Me.TVerify)
        Me.PanelInfo.Controls.Add(Me.TTerminated)
        Me.PanelInfo.Controls.Add(Me.TInfo)
        Me.PanelInfo.Controls.Add(Me.TDelete)
        resources.ApplyResources(Me.PanelInfo, "PanelInfo")
        Me.PanelInfo.Name = "PanelInfo"
        '
        'LabelReadOnly
        '
        resources.ApplyResources(Me.LabelReadOnly, "LabelReadOnly")
        Me.LabelReadOnly.Name = "LabelReadOnly"
        '
        'TTerminated
        '
        resources.ApplyResources(Me.TTerminated, "TTerminated")
        Me.TTerminated.Name = "TTerminated"
        '
        'TInfo
        '
        resources.ApplyResources(Me.TInfo, "TInfo")
        Me.TInfo.Name = "TInfo"
        '
        'FormSiteOptimazationNew
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.ButCancel
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PanelInfo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSiteOptimazationNew"
        Me.ShowInTaskbar = False
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.PanelInfo.ResumeLayout(False)
        Me.PanelInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButDelete As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents ButUnSelectAll As System.Windows.Forms.Button
    Friend WithEvents ButSelectAll As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents TInfo As System.Windows.Forms.Label
    Friend WithEvents ButCancel As System.Windows.Forms.Button
    Friend WithEvents ButClose As System.Windows.Forms.Button
    Friend WithEvents TVerify As System.Windows.Forms.Label
    Friend WithEvents TDelete As System.Windows.Forms.Label
    Friend WithEvents TTerminated As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LabelReadOnly As System.Windows.Forms.Label
End Class
