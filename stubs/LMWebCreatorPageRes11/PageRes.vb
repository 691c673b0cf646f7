' Stand-in for the maker's page resource library LMWebCreatorPageRes11 (not to be had): the page's element tab and property class, and the page password and device detection dialogs (their values kept on the CLMPage).
Namespace Global.LMHypPageWRP11

    Partial Public Class CLMPage
        Friend Property PagePassword As String = ""
        Friend Property MobileRedirect As String = ""
    End Class

End Namespace

Namespace Global.LMWebCreatorPageRes11

    Public Class PropertiesTab
        Inherits UserControl

        Private m_props As LMWebCreatorKernelRes11.ClassBasePropertiesObject
        Private m_grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .HelpVisible = False}

        Public Sub New(props As LMWebCreatorKernelRes11.ClassBasePropertiesObject)
            m_props = props
            Dock = DockStyle.Fill
            Controls.Add(m_grid)
        End Sub

        Public Sub Init()
            m_grid.SelectedObject = m_props
        End Sub

        Public Sub Reset(obj As LMHypKernelWrp11.CLMObject)
            m_props.SetObject(obj)
            Init()
        End Sub
    End Class

    Public Class TabPage
        Inherits PropertiesTab

        Public Sub New(obj As LMHypKernelWrp11.CLMObject, lang As String)
            MyBase.New(New NETComClass(obj))
        End Sub
    End Class

    Public Class NETComClass
        Inherits LMWebCreatorKernelRes11.ClassBasePropertiesObject

        Public Sub New()
        End Sub

        Public Sub New(obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(obj)
        End Sub

        Public Property Title As String
            Get
                Return CType(m_object, LMHypPageWRP11.CLMPage).CaptionTitle
            End Get
            Set(value As String)
                Modify(Sub() CType(m_object, LMHypPageWRP11.CLMPage).CaptionTitle = value)
            End Set
        End Property
    End Class

    Public Class FormPassword
        Inherits Form

        Private m_page As LMHypPageWRP11.CLMPage
        Private m_password As New TextBox With {.Left = 110, .Top = 12, .Width = 170, .UseSystemPasswordChar = True}
        Private m_confirm As New TextBox With {.Left = 110, .Top = 42, .Width = 170, .UseSystemPasswordChar = True}

        Public Sub New(page As LMHypPageWRP11.CLMPage)
            m_page = page
            m_password.Text = page.PagePassword
            m_confirm.Text = page.PagePassword
            Dim ok = SmallForm.Build(Me, "Page password", 110, New Label With {.Text = "Password", .Left = 12, .Top = 15}, m_password,
                                     New Label With {.Text = "Confirm", .Left = 12, .Top = 45}, m_confirm)
            AddHandler ok.Click, AddressOf Ok_Click
        End Sub

        Private Sub Ok_Click(sender As Object, e As EventArgs)
            If m_password.Text <> m_confirm.Text Then
                MessageBox.Show(Me, "The two passwords differ.", Text)
                DialogResult = DialogResult.None
                Return
            End If
            Dim kernel As LMHypKernelWrp11.CLMKernel = Nothing
            m_page.GetKernel(kernel)
            kernel.PushUndoModifyObject(m_page, False)
            m_page.PagePassword = m_password.Text
            kernel.ReflectPropertyChange(m_page.objectname)
        End Sub
    End Class

    Public Class FormMediumDetection
        Inherits Form

        Private m_page As LMHypPageWRP11.CLMPage
        Private m_target As New TextBox With {.Left = 12, .Top = 32, .Width = 268}

        Public Sub New(page As LMHypPageWRP11.CLMPage)
            m_page = page
            m_target.Text = page.MobileRedirect
            Dim ok = SmallForm.Build(Me, "Device detection", 100, New Label With {.Text = "Page for mobile devices", .Left = 12, .Top = 10, .AutoSize = True}, m_target)
            AddHandler ok.Click, AddressOf Ok_Click
        End Sub

        Public Sub New(context As Object, page As Object)
            Me.New(CType(page, LMHypPageWRP11.CLMPage))
        End Sub

        Private Sub Ok_Click(sender As Object, e As EventArgs)
            Dim kernel As LMHypKernelWrp11.CLMKernel = Nothing
            m_page.GetKernel(kernel)
            kernel.PushUndoModifyObject(m_page, False)
            m_page.MobileRedirect = m_target.Text
            kernel.ReflectPropertyChange(m_page.objectname)
        End Sub
    End Class

    Friend Class SmallForm
        Friend Shared Function Build(form As Form, title As String, height As Integer, ParamArray controls As Control()) As Button
            form.Text = title
            form.FormBorderStyle = FormBorderStyle.FixedDialog
            form.StartPosition = FormStartPosition.CenterParent
            form.MinimizeBox = False
            form.MaximizeBox = False
            form.ClientSize = New Size(292, height)
            Dim ok As New Button With {.Text = "OK", .Left = 124, .Top = height - 32, .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "Cancel", .Left = 205, .Top = height - 32, .DialogResult = DialogResult.Cancel}
            form.Controls.AddRange(controls)
            form.Controls.Add(ok)
            form.Controls.Add(cancel)
            form.AcceptButton = ok
            form.CancelButton = cancel
            Return ok
        End Function
    End Class

End Namespace
