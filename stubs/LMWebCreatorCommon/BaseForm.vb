' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): the base dialog that holds a page context, and the loading-form marker interface.
Imports LMHypKernelWrp11

Namespace Global.LMWebCreatorCommon.Forms

    Public Class BaseForm
        Inherits System.Windows.Forms.Form

        Protected components As System.ComponentModel.IContainer
        Protected m_context As PageContext
        Protected m_kernel As Context.KernelContext
        Protected m_project As CLMProject

        Protected Property context As PageContext
            Get
                Return m_context
            End Get
            Set(value As PageContext)
                Initalize(value)
            End Set
        End Property

        Protected Sub Initalize(ctx As PageContext)
            m_context = ctx
            m_kernel = ctx?.Kernel
            m_project = ctx?.Project
        End Sub

        Protected Sub Initalize(project As CLMProject)
            Dim k As CLMKernel = Nothing
            project.GetKernel(k)
            m_context = New PageContext(k)
            m_kernel = m_context.Kernel
            m_project = project
        End Sub

        Protected Sub InvokeOrNot(action As Action)
            If InvokeRequired Then
                Invoke(action)
            Else
                action()
            End If
        End Sub
    End Class

    Public Interface IFormWithLoading
    End Interface

End Namespace

Namespace Global.LMWebCreatorCommon

    Public Class BaseForm
        Inherits Forms.BaseForm
    End Class

End Namespace
