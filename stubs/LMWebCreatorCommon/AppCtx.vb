' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): the application context (active document, kernels, preferences, task manager, feature switches).
Imports LMHypAppWRP11
Imports LMHypKernelWrp11

Namespace Global.LMWebCreatorCommon.Context

    Public Class AppCtx
        Private Shared m_doc As DocumentContext
        Private Shared m_preference As CLMPreference
        Friend Shared m_taskManager As KeyedTaskManager

        Public Shared m_updatingMenu As Boolean

        Public Shared Event DocCtxChanged(context As DocumentContext)

        Public Shared Property Doc As DocumentContext
            Get
                Return m_doc
            End Get
            Set(value As DocumentContext)
                If value Is m_doc Then Return
                m_doc = value
                RaiseEvent DocCtxChanged(value)
            End Set
        End Property

        Public Shared ReadOnly Property Kernel As KernelContext
            Get
                Return m_doc?.Kernel
            End Get
        End Property

        Public Shared ReadOnly Property KernCtx As KernelContext
            Get
                Return Kernel
            End Get
        End Property

        Public Shared ReadOnly Property BidonKernel As CLMKernel
            Get
                Return Global.QuaroTor.KernelCtx.BidonKernel
            End Get
        End Property

        Public Shared Property Preference As CLMPreference
            Get
                If m_preference Is Nothing Then
                    m_preference = New CLMPreference()
                    m_preference.Load(CoreCtx.ResManApp.GetString("RES_APPREGBASEKEY"))
                End If
                Return m_preference
            End Get
            Set(value As CLMPreference)
                m_preference = value
            End Set
        End Property

        Public Shared Property TaskManager As KeyedTaskManager
            Get
                If m_taskManager Is Nothing Then m_taskManager = New KeyedTaskManager(10, 200)
                Return m_taskManager
            End Get
            Set(value As KeyedTaskManager)
                m_taskManager = value
            End Set
        End Property

        Public Shared ReadOnly Property Config As New AppConfig

        Public Shared Sub [Call](action As Action(Of DocumentContext))
            Dim d As DocumentContext = m_doc
            If d IsNot Nothing Then action(d)
        End Sub

        Public Shared Async Function CallAfter(delayMs As Integer, func As Func(Of DocumentContext, Task)) As Task
            Await Task.Delay(delayMs)
            Dim d As DocumentContext = m_doc
            If d IsNot Nothing Then Await func(d)
        End Function

        Public Class AppConfig
            Public ReadOnly Property Features As New FeatureSwitches
        End Class

        Public Class FeatureSwitches
            Public ReadOnly Property RemoveGras As Boolean
                Get
                    Return Switch("removeGras")
                End Get
            End Property

            Public ReadOnly Property UseWc6Layout As Boolean
                Get
                    Return Switch("useWc6Layout")
                End Get
            End Property

            Private Shared Function Switch(name As String) As Boolean
                Dim k As CLMKernel = BidonKernel
                Return k IsNot Nothing AndAlso k.GetAppSwitch("features", name, 0) <> 0
            End Function
        End Class
    End Class

End Namespace
