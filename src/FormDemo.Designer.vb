<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDemo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDemo))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelActivate = New System.Windows.Forms.Label()
        Me.LabelBuyNow = New System.Windows.Forms.Label()
        Me.LabelContinue = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'LabelActivate
        '
        Me.LabelActivate.BackColor = System.Drawing.Color.Transparent
        Me.LabelActivate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelActivate.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LabelActivate, "LabelActivate")
        Me.LabelActivate.Name = "LabelActivate"
        '
        'LabelBuyNow
        '
        Me.LabelBuyNow.BackColor = System.Drawing.Color.Transparent
        Me.LabelBuyNow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelBuyNow.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LabelBuyNow, "LabelBuyNow")
        Me.LabelBuyNow.Name = "LabelBuyNow"
        '
        'LabelContinue
        '
        Me.LabelContinue.BackColor = System.Drawing.Color.Transparent
        Me.LabelContinue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelContinue.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LabelContinue, "LabelContinue")
        Me.LabelContinue.Name = "LabelContinue"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'FormDemo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.LabelContinue)
        Me.Controls.Add(Me.LabelBuyNow)
        Me.Controls.Add(Me.LabelActivate)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDemo"
        Me.ShowIcon = False
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelActivate As System.Windows.Forms.Label
    Friend WithEvents LabelBuyNow As System.Windows.Forms.Label
    Friend WithEvents LabelContinue As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
