' Nested handlers turn the kernel's current selection into the states of the tab's ribbon groups
' just before a menu opens. Each OnBeforeMenuOpen returns early when the document has no kernel or
' the core context is not mobile. Otherwise it gets the selected object names, resolves each name
' with GetObjectFromName, and combines per-object properties into flags. Those flags set Enabled,
' Pressed or Value on Owner's controls and are kept in IsAllowed or LocalIsAllowed for later
' reads. Owner is dereferenced without a check, so it must be assigned before any handler runs.
Imports Elegant.Ui
Imports LMWebCreatorMenuRes11
Imports System.Web.HttpUtility

Partial Public Class RibAcceuilTab
	Inherits Elegant.Ui.RibbonTabPage

#Region "Dims & Consts"

#Region "Enums"
	'#######################################################################################################################################
	'							ENUMERATIONS
	'#######################################################################################################################################
	Enum RELATIVE_ALIGNMENT
		NONE = 0
		LEFT = 1
		RIGHT = 2
		TOP = 3
		BOTTOM = 4
		LINE_BREAK = 5
	End Enum

	Enum FLOAT
		NONE = 0
		LEFT = 1
		RIGHT = 2
		INHERIT = 3
	End Enum


#End Region

#End Region

#Region "Private methods"

	Partial Friend NotInheritable Class DimensionsMenuHandler
		''' <summary>
		''' The method only ever clears these flags, so they work as an AND across the selection and
		''' must be True on entry for any of them to come out True; IsAllowed in particular makes
		''' the loop exit at once when it is False.
		''' </summary>
		Public IsAllowed As Boolean
		Public IsDockInParentAllowed As Boolean
		Public IsFullWidthAllowed As Boolean
		Public IsFullWidth As Boolean
		Public IsAuto As Boolean
		Public IsResizableWidth As Boolean
		Public IsResizableHeight As Boolean
		Public LocalIsAllowed As Boolean
		Public Owner As RibAcceuilTab

		''' <summary>
		''' Walks every selected object and clears each capability flag that any one of them lacks,
		''' then mirrors the surviving flags onto the dimension toggles and spinners.
		''' </summary>
		Friend Sub OnBeforeMenuOpen(fDoc As FormDocument)

			If fDoc.m_kernel Is Nothing OrElse Not LMWebCreatorCommon.Context.CoreCtx.IsMobile Then Return

			Dim szTableau As String() = Nothing
			Dim obj As LMHypKernelWrp11.CLMObject = Nothing

			fDoc.m_kernel.GetListNameSelect(szTableau)

			If szTableau Is Nothing OrElse szTableau.Length = 0 Then
				IsAllowed = False
			Else
				For Each objectname As String In szTableau
					' Stops scanning once a failed lookup has cleared IsAllowed, because nothing
					' in the group will be shown anyway.
					If Not IsAllowed Then Exit For
					fDoc.m_kernel.GetObjectFromName(objectname, obj)
					If obj Is Nothing Then
						IsAllowed = False
						Exit For
					End If
					If obj.HasAutoHeight <> 1 Then
						IsDockInParentAllowed = False
					End If
					' Or evaluates both sides, so full width can be offered only when every object
					' supports it and none is docked in its parent.
					If obj.HasFullWidth <> 1 Or obj.DockInParent <> 0 Then
						IsFullWidthAllowed = False
					End If
					If obj.HasFullWidth <> 1 Or obj.IsFullWidth <> 1 Then
						IsFullWidth = False
					End If
					If obj.HasAutoHeight <> 1 Or obj.autoheight = False Then
						IsAuto = False
					End If

					' A value of 0 means that axis cannot be resized; any other value leaves the
					' flag as it was.
					Dim iWidth As Integer = obj.IsWidthResizable()
					Dim iHeight As Integer = obj.IsHeightResizable()
					If iWidth = 0 Then
						IsResizableWidth = False
					End If
					If iHeight = 0 Then
						IsResizableHeight = False
					End If
				Next
				' obj still holds the last object looked up, so with A (w=100) and B (w=200)
				' selected the width box shows 200.
				If IsAllowed Then
					Owner.ribDimensionsFullWidth.Pressed = IsFullWidth
					Owner.ribDimensionsAutoHeight.Pressed = IsAuto
					Owner.ribDimensionsAutoHeight.Enabled = IsDockInParentAllowed
					Owner.ribDimensionsFullWidth.Enabled = IsFullWidthAllowed
					Owner.ribWidth.Enabled = IsResizableWidth
					Owner.ribHeight.Enabled = IsResizableHeight
					Owner.ribWidth.Value = obj.w
					Owner.ribHeight.Value = obj.h
				End If
			End If
			' The groups are switched even when IsAllowed is False, so an empty selection disables
			' both dimension groups.
			LocalIsAllowed = IsAllowed
			Owner.RibbonGroupDimensions.Enabled = IsAllowed
			Owner.RibbonGroupDimensionsAuto.Enabled = IsAllowed

		End Sub
	End Class

	Friend NotInheritable Class RelativeAlignmentMenuHandler
		Public LocalIsAllowed As Boolean
		Public Owner As RibAcceuilTab

		''' <summary>
		''' Only LocalIsAllowed is copied; Owner stays Nothing and has to be assigned separately.
		''' </summary>
		Public Sub New(other As RelativeAlignmentMenuHandler)
			If other IsNot Nothing Then
				LocalIsAllowed = other.LocalIsAllowed
			End If
		End Sub

		Friend Sub OnBeforeMenuOpen(FormDocument As FormDocument)

			If FormDocument.m_kernel Is Nothing OrElse Not LMWebCreatorCommon.Context.CoreCtx.IsMobile Then Return

			Dim szTableau As String() = Nothing
			Dim obj As LMHypKernelWrp11.CLMObject = Nothing

			FormDocument.m_kernel.GetListNameSelect(szTableau)

			If szTableau Is Nothing OrElse szTableau.Length = 0 Then Return

			' The alignment flags start True and are cleared by any object that disagrees, while
			' bHaveText works the other way: one object that does not need the text toolbar is
			' enough to set it.
			Dim bHaveText As Boolean = False
			Dim IsAllowed As Boolean = True
			Dim IsEnabled As Boolean = True
			Dim IsLeft As Boolean = True
			Dim IsRight As Boolean = True
			Dim IsLineBreak As Boolean = True
			Dim IsCenter As Boolean = True
			Dim ParentObject As LMHypKernelWrp11.CLMObject = Nothing

			For Each objectname As String In szTableau
				' The scan ends early when disallowed, or when text was seen and IsEnabled,
				' IsLeft, IsRight and IsLineBreak are all cleared; IsCenter plays no part in this
				' test.
				If Not IsAllowed Or (Not IsEnabled AndAlso bHaveText AndAlso Not IsLeft AndAlso Not IsRight AndAlso Not IsLineBreak) Then Exit For
				FormDocument.m_kernel.GetObjectFromName(objectname, obj)
				If obj Is Nothing Then
					IsAllowed = False
					Exit For
				End If
				ParentObject = obj.GetParentObject()
				If obj.NeedRelativeAlignmentToolbar = 0 Then
					IsAllowed = False
				End If
				If Not obj.NeedTextToolbar Then
					bHaveText = True
				End If
				' Left counts only for floating 1 with a parent whose child alignment is not 2;
				' for example floating 1 under a parent with IsChildsAlign 2 clears IsLeft, and
				' that parent keeps IsCenter instead.
				If Not (obj.floating = 1 And (ParentObject IsNot Nothing AndAlso Not ParentObject.IsChildsAlign = 2)) Then
					IsLeft = False
				End If
				If obj.floating <> 2 Then
					IsRight = False
				End If
				If obj.clear = 0 Then
					IsLineBreak = False
				End If
				' A docked or full-width object disables the whole group but still lets the loop
				' read the pressed states.
				If obj.DockInParent <> 0 OrElse obj.IsFullWidth <> 0 Then
					IsEnabled = False
				End If
				If ParentObject Is Nothing OrElse ParentObject.IsChildsAlign <> 2 Then
					IsCenter = False
				End If
			Next

			' When the selection is not allowed or has no text object, nothing is written and
			' LocalIsAllowed keeps its earlier value, for example one taken from the copy
			' constructor. Enabled is first set to True and then replaced by IsEnabled.
			If IsAllowed Then
				If bHaveText Then
					LocalIsAllowed = IsAllowed
					Owner.RibbonGroupRelativeAlignment.Enabled = IsAllowed
					If IsAllowed Then
						Owner.RibbonGroupRelativeAlignment.Enabled = IsEnabled
						Owner.ribRelativeAlignmentLeft.Pressed = IsLeft
						Owner.ribRelativeAlignmentRight.Pressed = IsRight
						Owner.ribRelativeAlignmentLineBreak.Pressed = IsLineBreak
						Owner.ribRelativeAlignmentCenter.Pressed = IsCenter
					End If
				End If
			End If

		End Sub
	End Class

	Friend NotInheritable Class DockingMenuHandler
		Public IsAllowed As Boolean
		Public LocalIsAllowed As Boolean
		Public Owner As RibAcceuilTab

		Friend Sub OnBeforeMenuOpen(FormDocument As FormDocument)

			' Docking is evaluated only for a single selected object; any other selection count
			' leaves every field and control untouched.
			If FormDocument.m_kernel Is Nothing OrElse FormDocument.m_kernel.GetNSelect() <> 1 OrElse Not LMWebCreatorCommon.Context.CoreCtx.IsMobile Then Return

			Dim szTableau As String() = Nothing
			Dim obj As LMHypKernelWrp11.CLMObject = Nothing

			FormDocument.m_kernel.GetListNameSelect(szTableau)

			If szTableau Is Nothing OrElse szTableau.Length = 0 Then
				IsAllowed = False
				Return
			End If

			FormDocument.m_kernel.GetObjectFromName(szTableau(0), obj)

			Dim ParentObject As LMHypKernelWrp11.CLMObject = obj?.GetParentObject()

			If obj Is Nothing Then
				IsAllowed = False
			Else
				' Any nonzero value allows docking, but only 1 enables the group; with 2 the
				' buttons still show the state while the group stays disabled.
				IsAllowed = (obj.IsDockInParentAllowed <> 0)
			End If

			LocalIsAllowed = IsAllowed
			If IsAllowed Then
				Dim IsEnabled As Boolean = (obj.IsDockInParentAllowed = 1)
				Owner.RibbonGroupDocking.Enabled = IsEnabled
				' DockInParent 0, 1 and 2 map to the None, Top and Bottom buttons respectively.
				Owner.ribRelativeAlignmentTop.Pressed = (obj.DockInParent = 1)
				Owner.ribRelativeAlignmentBottom.Pressed = (obj.DockInParent = 2)
				Owner.ribRelativeAlignmentNone.Pressed = (obj.DockInParent = 0)
			End If

		End Sub
	End Class

	Friend NotInheritable Class ContentAlignmentMenuHandler
		Public IsAllowed As Boolean
		''' <summary>
		''' index counts qualifying objects and iAlignment holds their shared IsChildsAlign, or -1
		''' when they differ; the method does not reset either, and the copy constructor carries
		''' both over.
		''' </summary>
		Public index As Integer
		Public iAlignment As Integer
		Public LocalIsAllowed As Boolean
		Public Owner As RibAcceuilTab

		Public Sub New(other As ContentAlignmentMenuHandler)
			If other IsNot Nothing Then
				IsAllowed = other.IsAllowed
				index = other.index
				iAlignment = other.iAlignment
				LocalIsAllowed = other.LocalIsAllowed
			End If
		End Sub

		Friend Sub OnBeforeMenuOpen(fDoc As FormDocument)

			If fDoc Is Nothing OrElse fDoc.m_kernel Is Nothing OrElse Not LMWebCreatorCommon.Context.CoreCtx.IsMobile Then Return

			' The names come from the application document here rather than from the kernel's out
			' parameter.
			Dim szTableau As String() = LMWebCreatorCommon.Context.AppCtx.Doc.GetListNameSelect()
			Dim obj As LMHypKernelWrp11.CLMObject = Nothing

			If szTableau Is Nothing OrElse szTableau.Length = 0 Then
				IsAllowed = False
			Else
				For Each objectname As String In szTableau
					fDoc.m_kernel.GetObjectFromName(objectname, obj)

					' Only objects with content-alignment toolbar 1 that can be parents take part,
					' and IsAllowed is only ever set True here.
					If obj IsNot Nothing AndAlso obj.NeedContentAlignmentToolbar = 1 AndAlso obj.IsCanBeParent Then
						IsAllowed = True
						index += 1
						' The first object's value is adopted only when iAlignment is negative on
						' entry; with the default 0, a first object whose IsChildsAlign is 2 sets
						' iAlignment to -1.
						If iAlignment < 0 And index = 1 Then
							iAlignment = obj.IsChildsAlign
						ElseIf obj.IsChildsAlign <> iAlignment Then
							iAlignment = -1
						End If
					End If
				Next
			End If

			LocalIsAllowed = IsAllowed
			Owner.RibbonGroupContentAlignment.Enabled = IsAllowed
			If IsAllowed Then
				' Values 1, 2, 3 and 0 press Left, Center, Right and None; -1 leaves every button
				' released.
				Owner.ribContentAlignmentLeft.Pressed = (iAlignment = 1)
				Owner.ribContentAlignmentCenter.Pressed = (iAlignment = 2)
				Owner.ribContentAlignmentRight.Pressed = (iAlignment = 3)
				Owner.ribContentAlignmentNone.Pressed = (iAlignment = 0)
			End If

		End Sub
	End Class

	Friend NotInheritable Class ParentAlignmentMenuHandler
		Public IsAllowed As Boolean
		Public LocalIsAllowed As Boolean
		Public Owner As RibAcceuilTab

		Public Sub New(other As ParentAlignmentMenuHandler)
			If other IsNot Nothing Then
				IsAllowed = other.IsAllowed
				LocalIsAllowed = other.LocalIsAllowed
			End If
		End Sub

		Friend Sub OnBeforeMenuOpen(fDoc As FormDocument)

			If fDoc Is Nothing OrElse fDoc.m_kernel Is Nothing OrElse Not LMWebCreatorCommon.Context.CoreCtx.IsMobile Then Return

			Dim szTableau As String() = Nothing
			Dim obj As LMHypKernelWrp11.CLMObject = Nothing

			fDoc.m_kernel.GetListNameSelect(szTableau)

			If szTableau Is Nothing OrElse szTableau.Length = 0 Then
				IsAllowed = False
				Return
			Else
				' The first selected object supplies the parent that every other selected object
				' is compared with.
				fDoc.m_kernel.GetObjectFromName(szTableau(0), obj)
			End If

			Dim ParentObject As LMHypKernelWrp11.CLMObject = Nothing
			ParentObject = obj?.GetParentObject()

			If obj Is Nothing Then
				IsAllowed = False
			Else
				Dim bHaveText As Boolean = False

				Dim subobj As LMHypKernelWrp11.CLMObject = Nothing
				Dim subobjParent As LMHypKernelWrp11.CLMObject = Nothing

				' First pass: the group needs at least one object that does not need the text
				' toolbar.
				For Each objectname As String In szTableau
					fDoc.m_kernel.GetObjectFromName(objectname, subobj)
					If subobj IsNot Nothing AndAlso Not subobj.NeedTextToolbar Then
						bHaveText = True
						Exit For
					End If
				Next

				If bHaveText Then
					' Second pass: every selected object must have a parent whose objectname
					' matches the first object's parent. IsAllowed is only cleared here, so it has
					' to be True on entry.
					For Each objectname As String In szTableau
						fDoc.m_kernel.GetObjectFromName(objectname, subobj)
						subobjParent = subobj?.GetParentObject()
						If subobjParent Is Nothing OrElse subobjParent.objectname <> ParentObject.objectname Then
							IsAllowed = False
							Exit For
						End If
					Next
				Else
					IsAllowed = False
				End If
			End If

			LocalIsAllowed = IsAllowed

			If IsAllowed Then
				Owner.ribParentAlignmentLeft.Pressed = (Not ParentObject Is Nothing AndAlso ParentObject.IsChildsAlign = 1)
				Owner.ribParentAlignmentCenter.Pressed = (Not ParentObject Is Nothing AndAlso ParentObject.IsChildsAlign = 2)
				Owner.ribParentAlignmentRight.Pressed = (Not ParentObject Is Nothing AndAlso ParentObject.IsChildsAlign = 3)
				Owner.ribParentAlignmentNone.Pressed = (Not ParentObject Is Nothing AndAlso ParentObject.IsChildsAlign = 0)
				If Not ParentObject Is Nothing Then
					' The label names the shared parent whose child alignment the buttons reflect.
					Owner.m_parentAlignLabelManager.Text = ParentObject.objectname
				Else
					Owner.m_parentAlignLabelManager.Text = ""
				End If
			End If
		End Sub
	End Class

	Friend NotInheritable Class MarginMenuHandler
		Public IsAllowed As Boolean
		Public Owner As RibAcceuilTab

		Public Sub New(other As MarginMenuHandler)
			If other IsNot Nothing Then
				IsAllowed = other.IsAllowed
			End If
		End Sub

		Friend Sub OnBeforeMenuOpen(fDoc As FormDocument)

			If fDoc Is Nothing OrElse fDoc.m_kernel Is Nothing OrElse Not LMWebCreatorCommon.Context.CoreCtx.IsMobile Then Return

			Dim bRet As Boolean = True
			Dim bAtLeastOneText As Boolean = False
			Dim szTableau As String() = Nothing
			Dim obj As LMHypKernelWrp11.CLMObject = Nothing

			fDoc.m_kernel.GetListNameSelect(szTableau)

			If szTableau Is Nothing OrElse szTableau.Length = 0 Then
				bRet = False
				Return
			End If

			' Every selected object must report a margin toolbar value of 1, and the first one
			' that does not stops the scan.
			For Each objectname As String In szTableau
				fDoc.m_kernel.GetObjectFromName(objectname, obj)
				If obj Is Nothing OrElse Not obj.NeedMarginToolbar = 1 Then
					bRet = False
					Exit For
				Else
					If Not obj.NeedTextToolbar Then bAtLeastOneText = True
				End If
			Next

			' The margins shown come from the first selected object, and bRet survives only if all
			' objects passed and at least one of them does not need the text toolbar.
			fDoc.m_kernel.GetObjectFromName(szTableau(0), obj)
			bRet = If(Not bRet, False, bAtLeastOneText)

			If bRet Then
				Owner.ribMarginLeft.Value = obj.margin_left
				Owner.ribMarginRight.Value = obj.margin_right
				Owner.ribMarginTop.Value = obj.margin_top
				Owner.ribMarginBottom.Value = obj.margin_bottom
				' The margin group is enabled only when that first object is not docked in its
				' parent.
				Owner.RibbonGroupMargin.Enabled = (obj.DockInParent = 0)
			End If

			' An empty selection returns before this line, so IsAllowed keeps its previous value
			' in that case.
			IsAllowed = bRet
		End Sub
	End Class

	''' <summary>
	''' Holds only an IsAllowed flag and an owner; the copy constructor carries the flag but not the
	''' owner.
	''' </summary>
	Friend NotInheritable Class MenuStateHolder
		Public IsAllowed As Boolean
		Public Owner As RibAcceuilTab

		Public Sub New(other As MenuStateHolder)
			If other IsNot Nothing Then
				IsAllowed = other.IsAllowed
			End If
		End Sub
	End Class

#End Region

End Class
