Imports LMWebCreatorCommon
Imports Elegant.Ui

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
Partial Public Class RibAcceuilTab
    Inherits Elegant.Ui.RibbonTabPage

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the components container
        ' throws, so the tab's own resources are still released.
        Try
            ' Components are released only on an explicit Dispose call, not on the finalizer path
            ' where disposing is False. The field stays Nothing when no container-owned components
            ' were created, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Shared ReadOnly means one value for every tab instance, settable only by a shared
    ''' initializer or Shared Sub New.
    ''' </summary>
    Private Shared ReadOnly EventHomeLinkClick As New Object

    Private m_context As LMWebCreatorCommon.Context.DocumentContext

    Private Shared ReadOnly Property UpdateToolbar As LMWebCreatorCommon.ProcessingHelper = StartUpContext.UpdateToolbar

    ''' <summary>
    ''' The localized names of the fixed fonts that ConvertToLogicalFontName marks.
    ''' </summary>
    Public Shared IMingLiU As String = "新細明體", ISimSun As String = "宋体", INSimSun As String = "新宋体", IMSGothic As String = "ＭＳ ゴシック", IMSMincho As String = "ＭＳ 明朝"


    Public m_parentAlignLabelManager As ClassRibbonGroupTitle


    ''' <summary>
    ''' Starts as Nothing until first assigned.
    ''' </summary>
    Private lastobj As String

    ''' <summary>
    ''' ReadOnly restricts assignment to this class's constructors or an initializer, so the
    ''' reference cannot be swapped once the tab is built.
    ''' </summary>
    Private ReadOnly m_ribFormApp As Elegant.Ui.Ribbon

End Class
