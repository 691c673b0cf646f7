' Stand-in for the maker's page-engine kernel wrapper LMHypKernelWrp11 (not to be had): one object of the page model (position, size, parent, group, text and its formatting, link, flags).
Namespace Global.LMHypKernelWrp11

    Public Class CLMObject

        Public Enum LM_EnumTextToolbarEvents
            TT_Bold = 1
            TT_Italic = 2
            TT_Underline = 3
            TT_FontName = 5
            TT_FontSize = 6
            TT_Bullet = 7
            TT_Number = 8
            TT_JustifyMode = 9
            TT_IndentMode = 10
        End Enum

        Friend Const TextColor As Integer = 4
        Friend Const TextStripEncoding As Integer = 19

        Private Shared ReadOnly ContainerTypes As String() = {"LMPANEL", "LMCANVAS", "LMHEADER", "LMFOOTER", "LMTABCTL", "LMACCORDION", "LMDIAPORAMA", "LMPOPUP"}
        Friend Shared ReadOnly TextTypes As String() = {"LMTXT", "LMLABEL", "LMBUT", "LMMSG", "LMMENU"}

        Friend m_kernel As CLMKernel
        Friend TextState As New Dictionary(Of Integer, String)

        Friend Property ObjType As String = ""
        Public Property objectname As String = ""
        Friend Property ParentName As String = ""
        Public Property groupName As String = ""
        Friend Property Text As String = ""
        Friend Property Link As String = ""
        Friend Property Visible As Boolean = True
        Friend Property Locked As Boolean
        Friend Property Source As String = ""

        Public Property x As Integer
        Public Property y As Integer
        Public Property w As Integer = 200
        Public Property h As Integer = 100
        Public Property prev_w As Integer
        Public Property prev_h As Decimal
        Public Property margin As Integer
        Public Property margin_left As Decimal
        Public Property margin_top As Decimal
        Public Property margin_right As Decimal
        Public Property margin_bottom As Decimal
        Public Property padding_left As Decimal
        Public Property padding_top As Decimal
        Public Property padding_right As Decimal
        Public Property padding_bottom As Decimal
        Public Property autoheight As Boolean
        Public Property clear As Integer
        Public Property DockInParent As Integer
        Public Property floating As Integer
        Public Property IsChildsAlign As Integer
        Private m_isFullWidth As Integer

        ''' <summary>The engine's flags are 0/1: any non-zero value is stored as 1.</summary>
        Public Property IsFullWidth As Integer
            Get
                Return m_isFullWidth
            End Get
            Set(value As Integer)
                m_isFullWidth = If(value <> 0, 1, 0)
            End Set
        End Property
        Public Property IsGroupOpen As Boolean = True
        Public Property selfappearance As Boolean
        Public Property AppearanceBorderBackground_left As Integer
        Public Property AppearanceBorderBackground_top As Integer
        Public Property AppearanceBorderBackground_right As Integer
        Public Property AppearanceBorderBackground_bottom As Integer

        Friend Sub New()
        End Sub

        Friend Sub New(kernel As CLMKernel, type As String, name As String)
            m_kernel = kernel
            ObjType = type
            objectname = name
            If NeedTextToolbar Then Text = name
        End Sub

        Private Function TypeIs(ParamArray types As String()) As Boolean
            Return types.Contains(ObjType.ToUpperInvariant())
        End Function

        Public ReadOnly Property dllname As String
            Get
                Select Case ObjType.ToUpperInvariant()
                    Case "LMPANEL", "LMCANVAS" : Return "LMCanvas.DLL"
                    Case Else : Return ObjType.ToUpperInvariant() & ".DLL"
                End Select
            End Get
        End Property

        Public ReadOnly Property Info As String
            Get
                Return ObjType & " " & w & "x" & h & If(Text <> "" AndAlso Text <> objectname, " " & Text, "")
            End Get
        End Property

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public ReadOnly Property IsSelected As Boolean
            Get
                Return m_kernel IsNot Nothing AndAlso m_kernel.IsNameSelected(objectname)
            End Get
        End Property

        Public ReadOnly Property IsRoot As Boolean
            Get
                Return TypeOf Me Is LMHypPageWRP11.CLMPage
            End Get
        End Property

        Public ReadOnly Property isGroup As Boolean
            Get
                Return TypeIs("LMGRP")
            End Get
        End Property

        Public ReadOnly Property IsCanBeParent As Boolean
            Get
                Return IsRoot OrElse ContainerTypes.Contains(ObjType.ToUpperInvariant())
            End Get
        End Property

        Public ReadOnly Property NeedTextToolbar As Boolean
            Get
                Return TextTypes.Contains(ObjType.ToUpperInvariant())
            End Get
        End Property

        Public ReadOnly Property SupportLink As Boolean
            Get
                Return Not IsRoot AndAlso Not isGroup
            End Get
        End Property

        Public ReadOnly Property SupportsRegenerate As Boolean
            Get
                Return Not IsRoot
            End Get
        End Property

        Public ReadOnly Property NeedDimensionsPanel As Boolean
            Get
                Return Not isGroup
            End Get
        End Property

        Public ReadOnly Property HeaderFooter As Integer
            Get
                Return If(TypeIs("LMHEADER"), 1, If(TypeIs("LMFOOTER"), 2, 0))
            End Get
        End Property

        Public ReadOnly Property IsMaximize As Boolean
            Get
                Return IsWidthResizable() = 0 AndAlso IsHeightResizable() = 0
            End Get
        End Property

        Public ReadOnly Property SizeAXAuto As Boolean
            Get
                Return autoheight
            End Get
        End Property

        Public ReadOnly Property HasAutoHeight As Integer
            Get
                Return If(NeedTextToolbar OrElse IsCanBeParent, 1, 0)
            End Get
        End Property

        Public ReadOnly Property HasFullWidth As Integer
            Get
                Return If(IsRoot OrElse isGroup, 0, 1)
            End Get
        End Property

        Public ReadOnly Property IsDockInParentAllowed As Integer
            Get
                Return If(GetParentObject() IsNot Nothing AndAlso Not GetParentObject().IsRoot, 1, 0)
            End Get
        End Property

        Public ReadOnly Property NeedContentAlignmentToolbar As Integer
            Get
                Return If(IsCanBeParent AndAlso Not IsRoot, 1, 0)
            End Get
        End Property

        Public ReadOnly Property NeedMarginToolbar As Integer
            Get
                Return If(IsRoot OrElse isGroup, 0, 1)
            End Get
        End Property

        Public ReadOnly Property NeedPaddingToolbar As Integer
            Get
                Return If(IsCanBeParent OrElse NeedTextToolbar, 1, 0)
            End Get
        End Property

        Public ReadOnly Property NeedRelativeAlignmentToolbar As Integer
            Get
                Return If(IsRoot OrElse isGroup, 0, 1)
            End Get
        End Property

        Public ReadOnly Property NeedMargenAlignmentToolbar As Boolean
            Get
                Return NeedMarginToolbar <> 0
            End Get
        End Property

        Public ReadOnly Property NeedOtherDockingToolbar As Boolean
            Get
                Return IsCanBeParent AndAlso Not IsRoot
            End Get
        End Property

        Public ReadOnly Property NeedOtherObjectAlignmentToolbar As Boolean
            Get
                Return NeedRelativeAlignmentToolbar <> 0
            End Get
        End Property

        Public ReadOnly Property NeedSelfDockingToolbar As Boolean
            Get
                Return IsDockInParentAllowed <> 0
            End Get
        End Property

        Public Function IsWidthResizable() As Integer
            ' Full width and docking take the width from the parent.
            Return If(IsRoot OrElse isGroup OrElse IsFullWidth <> 0 OrElse DockInParent <> 0, 0, 1)
        End Function

        Public Function IsHeightResizable() As Integer
            Return If(IsRoot OrElse isGroup OrElse autoheight, 0, 1)
        End Function

        Public Function IsEditVisible() As Boolean
            Return Visible
        End Function

        Public Function IsLock() As Boolean
            Return Locked
        End Function

        Public ReadOnly Property XRelativeToPage As Integer
            Get
                Dim p = GetParentObject()
                Return x + If(p Is Nothing OrElse p.IsRoot, 0, p.XRelativeToPage)
            End Get
        End Property

        Public ReadOnly Property YRelativeToPage As Integer
            Get
                Dim p = GetParentObject()
                Return y + If(p Is Nothing OrElse p.IsRoot, 0, p.YRelativeToPage)
            End Get
        End Property

        Public Sub CalculElementToFullSize(ex As Integer, ey As Integer, ew As Integer, eh As Integer, ByRef fx As Integer, ByRef fy As Integer, ByRef fw As Integer, ByRef fh As Integer)
            fx = x - CInt(margin_left)
            fy = y - CInt(margin_top)
            fw = w + CInt(padding_left + padding_right)
            fh = h + CInt(padding_top + padding_bottom)
        End Sub

        Public Sub CalculFullSizeToElement(fx As Integer, fy As Integer, fw As Integer, fh As Integer, ByRef ex As Integer, ByRef ey As Integer, ByRef ew As Integer, ByRef eh As Integer)
            Dim ax = fx, ay = fy, aw = fw, ah = fh
            ex = ax + CInt(margin_left)
            ey = ay + CInt(margin_top)
            ew = aw - CInt(padding_left + padding_right)
            eh = ah - CInt(padding_top + padding_bottom)
            If ew < 1 OrElse eh < 1 Then Throw New ArgumentOutOfRangeException(If(ew < 1, NameOf(fw), NameOf(fh)), "The element's width and height must be at least 1.")
        End Sub

        Public Function GetParentObject() As CLMObject
            If m_kernel Is Nothing OrElse IsRoot Then Return Nothing
            Return m_kernel.FindObject(If(ParentName = "", m_kernel.GetPageObjectName(), ParentName))
        End Function

        Friend Function Children() As List(Of CLMObject)
            If m_kernel Is Nothing OrElse m_kernel.Page Is Nothing Then Return New List(Of CLMObject)
            Return m_kernel.Page.Objects.Where(Function(o) If(IsRoot, o.ParentName = "", String.Equals(o.ParentName, objectname, StringComparison.OrdinalIgnoreCase))).Reverse().ToList()
        End Function

        Public Function ChildCount() As Integer
            Return Children().Count
        End Function

        Public Sub GetChildsName(ByRef names As String())
            names = Children().Select(Function(o) o.objectname).ToArray()
        End Sub

        Public Sub AddChild(name As String)
            Dim child = m_kernel.FindObject(name)
            If child Is Nothing OrElse child Is Me OrElse Not IsCanBeParent Then Return
            Dim ax = child.XRelativeToPage, ay = child.YRelativeToPage
            child.ParentName = If(IsRoot, "", objectname)
            child.x = ax - If(IsRoot, 0, XRelativeToPage)
            child.y = ay - If(IsRoot, 0, YRelativeToPage)
            m_kernel.Changed()
        End Sub

        Public Sub GroupAddObject(name As String)
            Dim o = m_kernel.FindObject(name)
            If o Is Nothing OrElse o.isGroup Then Return
            o.groupName = objectname
            m_kernel.Changed()
        End Sub

        Public Sub GroupRemoveObject(name As String)
            Dim o = m_kernel.FindObject(name)
            If o Is Nothing OrElse Not String.Equals(o.groupName, objectname, StringComparison.OrdinalIgnoreCase) Then Return
            o.groupName = ""
            m_kernel.Changed()
        End Sub

        Public Sub GroupGetChildsName(ByRef names As String())
            names = m_kernel.Page.Objects.Where(Function(o) String.Equals(o.groupName, objectname, StringComparison.OrdinalIgnoreCase)).Select(Function(o) o.objectname).ToArray()
        End Sub

        Public Sub GetBranch(index As Integer, ByRef branch As CLMBranch)
            branch = If(index = 0 AndAlso Link <> "", New CLMBranch With {.LinkTo = Link}, Nothing)
        End Sub

        Public Sub GetEventsName(ByRef names As String())
            names = {"onclick", "onmouseover", "onmouseout"}
        End Sub

        Public Sub GetEventsDescription(ByRef descriptions As String())
            descriptions = {"Click", "Mouse over", "Mouse out"}
        End Sub

        Public Function GetThumnail(width As Integer, height As Integer) As Integer
            Return 0
        End Function

        Friend Shared Function DefaultTextState(code As Integer) As String
            Select Case code
                Case TextColor : Return "0,0,0"
                Case LM_EnumTextToolbarEvents.TT_FontName : Return "Arial"
                Case LM_EnumTextToolbarEvents.TT_FontSize : Return "12"
                Case Else : Return "0"
            End Select
        End Function

        Public Sub GetTextToolbarState(code As Integer, ByRef value As String)
            If Not TextState.TryGetValue(code, value) Then value = DefaultTextState(code)
        End Sub

        Public Sub RaiseTextToolbarEvent(code As Integer, value As Object)
            Dim v As String = CStr(value)
            m_kernel?.PushUndo()
            Select Case code
                Case TextStripEncoding
                    TextState.Clear()
                Case LM_EnumTextToolbarEvents.TT_IndentMode
                    Dim level As String = Nothing
                    GetTextToolbarState(code, level)
                    TextState(code) = CStr(Math.Max(0, CInt(level) + If(v = "1", 1, -1)))
                Case LM_EnumTextToolbarEvents.TT_Bullet, LM_EnumTextToolbarEvents.TT_Number
                    TextState(code) = v
                    If v = "1" Then TextState(If(code = LM_EnumTextToolbarEvents.TT_Bullet, LM_EnumTextToolbarEvents.TT_Number, LM_EnumTextToolbarEvents.TT_Bullet)) = "0"
                Case Else
                    TextState(code) = v
            End Select
            m_kernel?.Changed()
        End Sub
    End Class

    Public Class CLMBranch
        Public Property LinkTo As String = ""
    End Class
End Namespace
