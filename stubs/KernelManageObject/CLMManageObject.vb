' Stand-in for the maker's KernelManageObject library (not to be had): the manager of one page-model object, giving its file, default size, property class and element tabs.
Namespace Global.KernelManageObject

    Public Class CLMManageObject
        Public m_objectwrp As LMHypKernelWrp11.CLMObject
        Protected m_kernel As LMHypKernelWrp11.CLMKernel
        Private m_props As LMWebCreatorKernelRes11.ClassBasePropertiesObject

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, obj As LMHypKernelWrp11.CLMObject)
            m_kernel = kernel
            m_objectwrp = obj
        End Sub

        Public Property m_filename As String
            Get
                Return m_objectwrp.Source
            End Get
            Set(value As String)
                m_objectwrp.Source = value
                m_kernel.ReflectPropertyChange(m_objectwrp.objectname)
            End Set
        End Property

        Public Overridable Sub GetDefaultWH(ByRef w As Long, ByRef h As Long)
            w = m_objectwrp.w
            h = m_objectwrp.h
        End Sub

        Public ReadOnly Property GetPropertyClass As LMWebCreatorKernelRes11.ClassBasePropertiesObject
            Get
                If m_props Is Nothing Then m_props = New LMWebCreatorKernelRes11.ClassBasePropertiesObject(m_objectwrp)
                Return m_props
            End Get
        End Property

        Public Sub ShowTabElement(tab As Control)
            Dim grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .HelpVisible = False}
            GetPropertyClass.Init(m_kernel, grid)
            grid.SelectedObject = GetPropertyClass
            tab.Controls.Add(grid)
        End Sub

        Public Sub SetTabOptions(tab As Object)
            tab.Init(m_objectwrp, m_objectwrp.dllname)
            tab.Visible = True
        End Sub

        Public Sub SetTabPosition(tab As Object)
            tab.InitTP(m_objectwrp, True, True, True, False, True, True, True, True, True, False, 0.0)
            tab.Visible = True
        End Sub

        Public Sub SetTabActions(tab As Object)
            Dim names As String() = Nothing, descriptions As String() = Nothing
            m_objectwrp.GetEventsName(names)
            m_objectwrp.GetEventsDescription(descriptions)
            tab.Init(m_objectwrp, "", False, True, names, descriptions)
            tab.Visible = True
        End Sub

        Public Sub SetTabRollOver(tab As Object)
            tab.Visible = False
        End Sub

        Public Function GetTabLink(tab As Object) As Object
            If m_objectwrp.SupportLink Then Return tab
            Return Nothing
        End Function

        Protected Function AddSection() As Integer
            Dim name As String = m_kernel.AddObjectNoDlgDim0("LMPANEL")
            Dim section As LMHypKernelWrp11.CLMObject = Nothing
            m_kernel.GetObjectFromName(name, section)
            section.w = m_objectwrp.w
            section.h = m_objectwrp.h
            m_objectwrp.AddChild(name)
            section.x = 0
            section.y = 0
            Return m_objectwrp.ChildCount() - 1
        End Function
    End Class

End Namespace
