' Stand-in for the element-property tabs of the maker's LMWebCreatorKernelRes11 library (not to be had): plain controls editing the page-model object.
Imports LMHypKernelWrp11

Namespace Global.LMWebCreatorKernelRes11

    Public Class TabOptions
        Inherits UserControl

        Public Event ObjetNameChanged(OldName As String, NewName As String)
        Private m_obj As CLMObject
        Private ReadOnly m_name As New TextBox With {.Left = 80, .Top = 8, .Width = 180}
        Private ReadOnly m_type As New Label With {.Left = 80, .Top = 40, .AutoSize = True}

        Public Sub New()
            Controls.AddRange({New Label With {.Text = "Name", .Left = 8, .Top = 11, .AutoSize = True}, m_name,
                               New Label With {.Text = "Type", .Left = 8, .Top = 40, .AutoSize = True}, m_type})
            AddHandler m_name.Leave, Sub() Rename()
            AddHandler m_name.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then Rename()
        End Sub

        Public Sub Init(obj As CLMObject, type As String)
            m_obj = obj
            m_type.Text = type
            m_name.ReadOnly = obj.IsRoot
            Refresh()
        End Sub

        Public Overrides Sub Refresh()
            If m_obj IsNot Nothing Then m_name.Text = m_obj.objectname
            MyBase.Refresh()
        End Sub

        Private Sub Rename()
            If m_obj Is Nothing OrElse m_obj.m_kernel Is Nothing Then Return
            Dim k = m_obj.m_kernel, oldName = m_obj.objectname, newName = m_name.Text.Trim()
            Dim other = k.FindObject(newName)
            If newName = "" OrElse newName = oldName OrElse (other IsNot Nothing AndAlso other IsNot m_obj) Then
                m_name.Text = oldName
                Return
            End If
            k.PushUndo()
            Dim sel As String() = Nothing
            k.GetListNameSelect(sel)
            m_obj.objectname = newName
            For Each o In k.PageObjects()
                If o.ParentName = oldName Then o.ParentName = newName
                If o.groupName = oldName Then o.groupName = newName
            Next
            If sel IsNot Nothing Then k.SetListNameSelect(sel.Select(Function(n) If(n = oldName, newName, n)).ToArray())
            k.ReflectPropertyChange(newName)
            RaiseEvent ObjetNameChanged(oldName, newName)
        End Sub
    End Class

    Public Class TabPosition
        Inherits UserControl

        Private m_obj As CLMObject
        Private m_loading As Boolean
        Private ReadOnly m_fields As NumericUpDown() = Enumerable.Range(0, 4).Select(Function(i) New NumericUpDown With {.Left = 80, .Top = 8 + 30 * i, .Width = 90, .Minimum = -100000, .Maximum = 100000}).ToArray()

        Public Sub New()
            Dim captions = {"X", "Y", "Width", "Height"}
            For i = 0 To 3
                Controls.Add(New Label With {.Text = captions(i), .Left = 8, .Top = 11 + 30 * i, .AutoSize = True})
                Controls.Add(m_fields(i))
                AddHandler m_fields(i).ValueChanged, AddressOf FieldChanged
            Next
        End Sub

        Public Sub InitTP(obj As CLMObject, xOn As Boolean, yOn As Boolean, f3 As Boolean, f4 As Boolean, wOn As Boolean, f6 As Boolean, hOn As Boolean, f8 As Boolean, f9 As Boolean, f10 As Boolean, ratio As Double)
            m_obj = obj
            m_fields(0).Enabled = xOn
            m_fields(1).Enabled = yOn
            m_fields(2).Enabled = wOn
            m_fields(3).Enabled = hOn
            Refresh()
        End Sub

        Public Overrides Sub Refresh()
            If m_obj IsNot Nothing Then
                m_loading = True
                Dim values = {m_obj.x, m_obj.y, m_obj.w, m_obj.h}
                For i = 0 To 3
                    m_fields(i).Value = Math.Max(m_fields(i).Minimum, Math.Min(m_fields(i).Maximum, values(i)))
                Next
                m_loading = False
            End If
            MyBase.Refresh()
        End Sub

        Private Sub FieldChanged(sender As Object, e As EventArgs)
            If m_loading OrElse m_obj Is Nothing OrElse m_obj.m_kernel Is Nothing Then Return
            m_obj.m_kernel.PushUndoModifyObject(m_obj, True)
            m_obj.x = CInt(m_fields(0).Value)
            m_obj.y = CInt(m_fields(1).Value)
            m_obj.w = CInt(m_fields(2).Value)
            m_obj.h = CInt(m_fields(3).Value)
            m_obj.m_kernel.ReflectSizeChange(m_obj.objectname)
        End Sub
    End Class

    Public Class TabActions
        Inherits UserControl

        Private ReadOnly m_list As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}

        Public Sub New()
            m_list.Columns.Add("Event", 120)
            m_list.Columns.Add("Description", 200)
            Controls.Add(m_list)
        End Sub

        Public Sub Init(obj As CLMObject, script As String, flag1 As Boolean, flag2 As Boolean, eventNames As String(), eventDescriptions As String())
            m_list.Items.Clear()
            If eventNames Is Nothing Then Return
            For i = 0 To eventNames.Length - 1
                m_list.Items.Add(New ListViewItem({eventNames(i), If(eventDescriptions IsNot Nothing AndAlso i < eventDescriptions.Length, eventDescriptions(i), "")}))
            Next
        End Sub
    End Class

    Public Class TabRollOver
        Inherits UserControl
    End Class

    Public Class TabLink
        Inherits UserControl

        Private ReadOnly m_link As New TextBox With {.Left = 80, .Top = 8, .Width = 220}

        Public Sub New()
            Size = New Size(320, 40)
            Controls.AddRange({New Label With {.Text = "Link", .Left = 8, .Top = 11, .AutoSize = True}, m_link})
            AddHandler VisibleChanged, Sub() Reload()
            AddHandler m_link.Enter, Sub() Reload()
            AddHandler m_link.Leave, Sub() Store()
            AddHandler m_link.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then Store()
        End Sub

        Public Sub SetBranch(branch As CLMBranch)
            m_link.Text = branch.LinkTo
        End Sub

        Private Function CurrentObject() As CLMObject
            Dim o As CLMObject = Nothing
            If Not QuaroTor.KernelCtx.HasInstance OrElse QuaroTor.KernelCtx.FormApp Is Nothing Then Return Nothing
            Dim app = QuaroTor.KernelCtx.FormApp
            If app.FormDocument IsNot Nothing AndAlso app.m_FormBarElement IsNot Nothing Then app.FormDocument.m_kernel.GetObjectFromName(app.m_FormBarElement.Text, o)
            Return o
        End Function

        Private Sub Reload()
            Dim o = CurrentObject()
            If o IsNot Nothing Then m_link.Text = o.Link
        End Sub

        Private Sub Store()
            Dim o = CurrentObject()
            If o Is Nothing OrElse o.Link = m_link.Text Then Return
            o.m_kernel?.PushUndo()
            o.Link = m_link.Text
            o.m_kernel?.ReflectPropertyChange(o.objectname)
        End Sub
    End Class

End Namespace
