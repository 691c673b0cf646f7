' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): the page and document contexts (kernel, project, saving, preview) and the text toolbar actions.
Imports System.IO
Imports LMHypKernelWrp11

Namespace Global.LMWebCreatorCommon

    Public Class PageContext
        Public ReadOnly Property Kernel As Context.KernelContext

        Public Sub New(kernel As CLMKernel)
            Me.Kernel = New Context.KernelContext(kernel)
        End Sub

        Public ReadOnly Property Project As CLMProject
            Get
                Return Kernel.Inner.Project
            End Get
        End Property

        Public Shared Function GetProjectFromPage(pag As String) As String
            Dim dir As DirectoryInfo = New FileInfo(pag).Directory
            While dir IsNot Nothing AndAlso dir.Exists
                Dim found As FileInfo = dir.GetFiles("*.lwc").FirstOrDefault()
                If found IsNot Nothing Then Return found.FullName
                dir = dir.Parent
            End While
            Return Nothing
        End Function

        Public Sub SavePage()
            Kernel.Inner.SavePageFile()
        End Sub

        Public Sub SaveProject()
            Kernel.Inner.SaveProjectFile()
        End Sub

        Public Sub SavePageAndProject()
            SavePage()
            SaveProject()
        End Sub
    End Class

End Namespace

Namespace Global.LMWebCreatorCommon.Context

    Public Class DocumentContext
        Inherits PageContext

        Public ReadOnly Property Form As LMWebCreatorKernelRes11.FormDocument
        Public ReadOnly Property Text As TextContext

        Public Event MustRefreshTextToolBar As EventHandler
        Public Event SelectionChanged As EventHandler(Of NamesEventArgs)

        Public Sub New(form As LMWebCreatorKernelRes11.FormDocument, kernel As CLMKernel)
            MyBase.New(kernel)
            Me.Form = form
            Text = New TextContext(Me)
        End Sub

        Friend Sub RaiseSelectionChanged(names As String())
            RaiseEvent SelectionChanged(Me, New NamesEventArgs(names))
        End Sub

        Friend Sub RaiseMustRefreshTextToolBar()
            RaiseEvent MustRefreshTextToolBar(Me, EventArgs.Empty)
        End Sub

        Public Sub Focus()
            Form?.Focus()
        End Sub

        Public Sub SetContextMenuResetEnabled(enabled As Boolean)
            Form?.m_contextMenus?.SetResetEnabled(enabled)
        End Sub

        Public Function GetListNameSelect() As String()
            Return Kernel.GetListNameSelect()
        End Function

        Public Function GetObjectFromName(name As String) As CLMObject
            Return Kernel.GetObjectFromName(name)
        End Function

        Public Function GetSelectedObject() As CLMObject
            Dim names As String() = GetListNameSelect()
            If names Is Nothing OrElse names.Length = 0 Then Return Nothing
            Return GetObjectFromName(names(0))
        End Function

        Private Function PageHtmlPath() As String
            Kernel.Inner.GenerateSite()
            Dim htmlName As String = Nothing
            Kernel.Inner.GetCurrentHTMLName(htmlName)
            Return htmlName
        End Function

        Public Function GetMobileViewerURL() As String
            Return New Uri(PageHtmlPath()).AbsoluteUri
        End Function

        Public Sub ViewInBrowser(exe As String)
            ViewPageInBrowser(exe, PageHtmlPath())
        End Sub

        Public Sub ViewPageInBrowser(exe As String, url As String)
            If String.IsNullOrEmpty(exe) Then
                Process.Start(url)
            Else
                Process.Start(exe, """" & url & """")
            End If
        End Sub

        Public Class NamesEventArgs
            Inherits EventArgs

            Public ReadOnly Property Names As String()

            Public Sub New(names As String())
                Me.Names = names
            End Sub
        End Class
    End Class

    Public Class TextContext
        Public Shared ReadOnly Property EventTextToolbar As New ProcessingHelper

        Private ReadOnly m_doc As DocumentContext

        Public Sub New(doc As DocumentContext)
            m_doc = doc
        End Sub

        Private Shared Function IsReleased(sender As Object) As Boolean
            Dim pressed = sender?.GetType().GetProperty("Pressed")
            Return pressed IsNot Nothing AndAlso Not CBool(pressed.GetValue(sender))
        End Function

        Private Sub Apply(code As CLMObject.LM_EnumTextToolbarEvents, value As String)
            Dim obj As CLMObject = m_doc.GetSelectedObject()
            If obj Is Nothing OrElse Not obj.NeedTextToolbar Then Return
            Using EventTextToolbar.Start()
                obj.RaiseTextToolbarEvent(code, value)
            End Using
        End Sub

        Private Sub Toggle(code As CLMObject.LM_EnumTextToolbarEvents)
            Dim obj As CLMObject = m_doc.GetSelectedObject()
            If obj Is Nothing OrElse Not obj.NeedTextToolbar Then Return
            Dim state As String = Nothing
            obj.GetTextToolbarState(code, state)
            Apply(code, If(state = "1", "0", "1"))
        End Sub

        Private Sub Justify(sender As Object, mode As String)
            If IsReleased(sender) Then Return
            Apply(CLMObject.LM_EnumTextToolbarEvents.TT_JustifyMode, mode)
        End Sub

        Public Sub TextAlignLeft_PressedChanged(sender As Object, e As EventArgs)
            Justify(sender, "0")
        End Sub

        Public Sub TextAlignCenter_PressedChanged(sender As Object, e As EventArgs)
            Justify(sender, "1")
        End Sub

        Public Sub TextAlignRight_PressedChanged(sender As Object, e As EventArgs)
            Justify(sender, "2")
        End Sub

        Public Sub TextAlignJustify_PressedChanged(sender As Object, e As EventArgs)
            Justify(sender, "3")
        End Sub

        Public Sub TextBullet_Click(sender As Object, e As EventArgs)
            Toggle(CLMObject.LM_EnumTextToolbarEvents.TT_Bullet)
        End Sub

        Public Sub TextNumbered_Click(sender As Object, e As EventArgs)
            Toggle(CLMObject.LM_EnumTextToolbarEvents.TT_Number)
        End Sub
    End Class

    Public Enum EditToolbarCode
        SET_TEXT_BOLD = CLMObject.LM_EnumTextToolbarEvents.TT_Bold
        SET_TEXT_ITALIC = CLMObject.LM_EnumTextToolbarEvents.TT_Italic
        SET_TEXT_UNDERLINE = CLMObject.LM_EnumTextToolbarEvents.TT_Underline
        SET_TEXT_COLOR = CLMObject.TextColor
        SET_TEXT_FACE = CLMObject.LM_EnumTextToolbarEvents.TT_FontName
        SET_TEXT_SIZE = CLMObject.LM_EnumTextToolbarEvents.TT_FontSize
        SET_TEXT_BULLET = CLMObject.LM_EnumTextToolbarEvents.TT_Bullet
        SET_TEXT_NUMBERED = CLMObject.LM_EnumTextToolbarEvents.TT_Number
        SET_TEXT_ALIGN = CLMObject.LM_EnumTextToolbarEvents.TT_JustifyMode
    End Enum

End Namespace
