' Handles the home ribbon tab's commands for groups, parents, nesting mode, localization, text
' fonts and mobile alignment. Hovering over the add-to-group or add-to-parent split buttons
' rebuilds their popups. The group popup is built from the kernel's object list and the parent
' popup from the document's parent list. Each popup keeps its first item, and each new button
' carries its object in Tag. InitTextObject fills the font and colour combos, marking a fixed set
' of family names with "* " through ConvertToLogicalFontName, which ConvertToPhysicalFontName
' reverses. The alignment methods act only in mobile mode and wrap their kernel edits in undo
' marks, raising FormApp flags while they run.
Imports System.ComponentModel
Imports LMHypKernelWrp11
Imports LMHypMenuSystemWrp11
Imports Elegant.Ui
Imports LMWebCreatorCommon
Imports LMWebCreatorCommon.Context
Imports LMWebCreatorCommon.Forms

Partial Public Class RibAcceuilTab
    Inherits RibbonTabPage

    ''' <summary>
    ''' Starts at -1, which is never a valid combo index.
    ''' </summary>
    Private m_oldTextColorSel As Integer = -1

    ''' <summary>
    ''' MouseOverChanged fires on both entering and leaving, so the pointer is tested against the
    ''' client rectangle and the list is rebuilt only while the pointer is inside the button.
    ''' </summary>
    Private Sub ribSelectAddToGroup_MouseOverChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ribSelectAddToGroup.MouseOverChanged
        Dim pos = ribSelectAddToGroup.PointToClient(MousePosition)
        If pos.X >= 0 And pos.X < ribSelectAddToGroup.Width And pos.Y >= 0 And pos.Y < ribSelectAddToGroup.Height Then
            RefreshGroupList()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the add-to-group popup with one button per group object that the kernel knows, so
    ''' the list matches the document each time the button is hovered.
    ''' </summary>
    Private Sub RefreshGroupList()
        LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                        Dim popup = CType(ribSelectAddToGroup.Popup, PopupMenu)
                        Try
                            ' Item 0 is kept and every later item is dropped. The click handler is
                            ' detached first so discarded buttons stop routing clicks to FormApp.
                            While popup.Items.Count > 1
                                RemoveHandler CType(popup.Items(1), Button).Click, AddressOf KernelCtx.FormApp.AddGroup_Click
                                popup.Items.RemoveAt(1)
                            End While

                            ' GetListObjectName fills an Object by reference, which is then cast
                            ' to a string array. When no names come back, the lambda exits and the
                            ' popup keeps only its first item.
                            Dim names As Object = Nothing
                            ctx.Kernel.Inner.GetListObjectName(names)
                            Dim tabNames() As String = names
                            If tabNames Is Nothing Then
                                Exit Sub
                            End If

                            For j As Integer = 0 To UBound(tabNames)
                                Dim KOBJ As CLMObject = ctx.Kernel.GetObjectFromName(tabNames(j))
                                ' Only group objects are listed. The button's Tag holds the object
                                ' so the shared AddGroup_Click handler can tell which group was
                                ' chosen.
                                If KOBJ.isGroup Then
                                    Dim button As New Button
                                    button.Text = KOBJ.objectname
                                    button.Tag = KOBJ
                                    popup.Items.Add(button)
                                    ' Locked groups still appear but are disabled and get no click
                                    ' handler.
                                    If KOBJ.IsLock Then
                                        button.Enabled = False
                                    Else
                                        AddHandler button.Click, AddressOf KernelCtx.FormApp.AddGroup_Click
                                    End If
                                End If
                            Next
                        Catch
                        End Try
                    End Sub)
    End Sub

    Private Sub ribSelectRemoveFromGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribSelectRemoveFromGroup.Click
        DoDoc(Sub(fDoc) fDoc.CmdRemoveFromGroup_Click(Nothing, Nothing))
    End Sub

    ''' <summary>
    ''' Both the add-to-parent and add-to-new-panel clicks run the same document action.
    ''' </summary>
    Private Sub ribSelectAddToParent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribSelectAddToParent.Click, ribSelectAddToNewPanel.Click
        DoDoc(Sub(frmDoc) frmDoc.AddObjectsInNewPanel())
    End Sub

    ''' <summary>
    ''' Same pointer-inside test as the group button, so the parent list is refreshed only on entry.
    ''' </summary>
    Private Sub ribSelectAddToParent_MouseOverChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ribSelectAddToParent.MouseOverChanged
        Dim pos = ribSelectAddToParent.PointToClient(MousePosition)
        If pos.X >= 0 And pos.X < ribSelectAddToParent.Width And pos.Y >= 0 And pos.Y < ribSelectAddToParent.Height Then
            RefreshParentList()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the add-to-parent popup from the active document's PopulateParentList. Unlike the
    ''' group list, every entry is enabled and gets AddParent_Click.
    ''' </summary>
    Private Sub RefreshParentList()
        DoDoc(Sub(fDoc)
                  Dim popup = CType(ribSelectAddToParent.Popup, PopupMenu)

                  Try
                      ' Keeps the first item and removes the rest, detaching AddParent_Click from
                      ' each removed button.
                      While popup.Items.Count > 1
                          RemoveHandler CType(popup.Items(1), Button).Click, AddressOf KernelCtx.FormApp.AddParent_Click
                          popup.Items.RemoveAt(1)
                      End While

                      For Each KOBJ As CLMObject In fDoc.PopulateParentList()
                          Dim button As New Button
                          button.Text = KOBJ.objectname
                          button.Tag = KOBJ
                          popup.Items.Add(button)
                          AddHandler button.Click, AddressOf KernelCtx.FormApp.AddParent_Click
                      Next
                  Catch
                  End Try
              End Sub)
    End Sub

    ''' <summary>
    ''' Clicking the main part of the split button moves the selection into the next container up.
    ''' Nothing happens while UpdateToolbar.IsProcessing is True.
    ''' </summary>
    Private Sub ribSelectAddToParent_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ribSelectAddToParent.ButtonClick
        If UpdateToolbar.IsProcessing Then
            Exit Sub
        End If
        DoDoc(Sub(frmDoc) frmDoc.AddSelectionToHigherContainerElement())
    End Sub

    ''' <summary>
    ''' Persists the nesting toggle as -1 for pressed and 0 for released, then saves the
    ''' preferences. The order matters: the kernel receives the preferences only after they are
    ''' stored.
    ''' </summary>
    Private Sub ribSelectionNestingModeActive_PressedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ribSelectionNestingModeActive.PressedChanged
        If LMWebCreatorCommon.Context.AppCtx.Preference Is Nothing = False Then
            If ribSelectionNestingModeActive.Pressed Then
                LMWebCreatorCommon.Context.AppCtx.Preference.NestingModeActive = -1
            Else
                LMWebCreatorCommon.Context.AppCtx.Preference.NestingModeActive = 0
            End If

            LMWebCreatorCommon.Context.AppCtx.Preference.Save()

            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx) LMWebCreatorCommon.Context.AppCtx.Preference.SetKenelPreference(ctx.Kernel.Inner))
        End If
    End Sub

    ''' <summary>
    ''' Reads and writes the component's "Language" property through TypeDescriptor. If no such
    ''' property exists, the getter returns Nothing and the setter does nothing. Hidden
    ''' serialization keeps the value out of generated designer code.
    ''' </summary>
    <Category("#Custom"), TypeConverter(GetType(MyCultureInfoConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FormLanguage As Globalization.CultureInfo
        Get
            Return TryCast(TypeDescriptor.GetProperties(Me)("Language")?.GetValue(Me), Globalization.CultureInfo)
        End Get
        Set(value As Globalization.CultureInfo)
            TypeDescriptor.GetProperties(Me)("Language")?.SetValue(Me, value)
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the "Localizable" property. Its value is converted with ToString and
    ''' Boolean.TryParse, so "True" gives True, while a missing or unparsable value gives False.
    ''' </summary>
    <Category("#Custom"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property EnableLocalization As Boolean
        Get
            Dim val = TypeDescriptor.GetProperties(Me)("Localizable")?.GetValue(Me)
            If val Is Nothing Then
                Return False
            End If
            Dim returnValue As Boolean
            If Boolean.TryParse(val.ToString, returnValue) Then
                Return returnValue
            End If
            Return False
        End Get
        Set(value As Boolean)
            TypeDescriptor.GetProperties(Me)("Localizable")?.SetValue(Me, value)
        End Set
    End Property

    ''' <summary>
    ''' The font, size, colour and style controls live in fontRbnGroup. These properties let the
    ''' handlers use them by their old names.
    ''' </summary>
    Private ReadOnly Property ribTextFontCombo As ComboBox
        Get
            Return fontRbnGroup.FontTextCombo
        End Get
    End Property

    Private ReadOnly Property ribTextFontSizeCombo As ComboBox
        Get
            Return fontRbnGroup.FontTextSizeCombo
        End Get
    End Property

    Private ReadOnly Property ribTextColorCombo As ComboBox
        Get
            Return fontRbnGroup.FontTextColorCombo
        End Get
    End Property

    Private ReadOnly Property ribTextBold As ToggleButton
        Get
            Return fontRbnGroup.FontTextBoldButton
        End Get
    End Property

    Private ReadOnly Property ribTextItalic As ToggleButton
        Get
            Return fontRbnGroup.FontTextItalicButton
        End Get
    End Property

    Private ReadOnly Property ribTextUnderline As ToggleButton
        Get
            Return fontRbnGroup.FontTextUnderlineButton
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run before HookFontGroupEvents, because the font controls only
    ''' exist once fontRbnGroup has been created.
    ''' </summary>
    Public Sub New(ribbonFormApp As Elegant.Ui.Ribbon)
        MyBase.New()

        InitializeComponent()

        m_ribFormApp = ribbonFormApp

        HookFontGroupEvents()

        RibbonGroupContentAlignment.Visible = False

        ' Est container
        m_parentAlignLabelManager = New ClassRibbonGroupTitle(RibbonGroupParentAlignment, ribParentAlignmentLabel, PictureBox1.Image)
        ' Marks the parent-alignment group title as belonging to a container.
        m_parentAlignLabelManager.IsContainer = True

        AddHandler LMWebCreatorCommon.Context.AppCtx.DocCtxChanged, AddressOf OnDocCtxChanged
    End Sub

    ''' <summary>
    ''' Wires every font-group control to this tab's handlers in code, since the controls belong to
    ''' fontRbnGroup rather than this designer.
    ''' </summary>
    Private Sub HookFontGroupEvents()
        AddHandler ribTextFontCombo.SelectedIndexChanged, AddressOf ribTextFontCombo_SelectedIndexChanged
        AddHandler ribTextFontCombo.DropDown, AddressOf ribTextFontCombo_DropDown
        AddHandler ribTextFontCombo.StateChanged, AddressOf ribTextFontCombo_StateChanged
        AddHandler ribTextFontCombo.TextChanged, AddressOf ribTextFontCombo_TextChanged
        AddHandler ribTextFontSizeCombo.TextChanged, AddressOf ribTextFontSizeCombo_TextChanged
        AddHandler ribTextFontSizeCombo.SelectedIndexChanged, AddressOf ribTextFontSizeCombo_SelectedIndexChanged
        AddHandler ribTextColorCombo.DrawItem, AddressOf ribTextColorCombo_DrawItem
        AddHandler ribTextColorCombo.Paint, AddressOf ribTextColorCombo_Paint
        AddHandler ribTextColorCombo.SelectedIndexChanged, AddressOf ribTextColorCombo_SelectedIndexChanged
        AddHandler ribTextColorCombo.DropDown, AddressOf ribTextColorCombo_DropDown
        AddHandler ribTextColorCombo.DropDownClosed, AddressOf ribTextColorCombo_DropDownClosed
        AddHandler ribTextBold.PressedChanged, AddressOf ribTextBold_PressedChanged
        AddHandler ribTextItalic.PressedChanged, AddressOf ribTextItalic_PressedChanged
        AddHandler ribTextUnderline.PressedChanged, AddressOf ribTextUnderline_PressedChanged
    End Sub

    ''' <summary>
    ''' Mobile mode hides the bullet, encoding, parent-alignment, padding, groups and nesting-mode
    ''' controls.
    ''' </summary>
    Public Sub ApplyMobile()
        ribBulletGroup.Visible = False
        ribTextStripEncoding.Visible = False
        Separator5.Visible = False
        'Parenting
        RibbonGroupParentAlignment.Visible = False

        RibbonGroupPadding.Visible = False
        RibGroupes.Visible = False

        'Object - Parent - Add To Parent
        ribSelectionNestingModeActive.Visible = False
    End Sub

    Public Sub InitTextObject()
        'etoile pour indiquer qu'aucune correspondance sur poste dans le popup qui liste les types de polices (font characters sets)

        CoreCtx.WriteInitLogMessage("Initializing international fonts", False)
        'Récupération de la police MingLiU à partir des langues de windows
        IMingLiU = "新細明體"
        ISimSun = "宋体"
        INSimSun = "新宋体"
        IMSGothic = "ＭＳ ゴシック"
        IMSMincho = "ＭＳ 明朝"

        Dim firstFamily As FontFamily
        Dim bInstallMingLiU As Boolean = False
        Dim bInstallImingLiU As Boolean = False

        Dim bInstallSimsun As Boolean = False

        Dim bInstallIsimsun As Boolean = False
        Dim bInstallINsimsun As Boolean = False

        Dim bInstallMsGothic As Boolean = False
        Dim bInstallIMsGothic As Boolean = False

        Dim bInstallMsMincho As Boolean = False
        Dim bInstallIMsMincho As Boolean = False

        Dim myFontsCollection As New System.Drawing.Text.InstalledFontCollection

        ' One pass over the installed families sets a flag for each plain or localized name that
        ' is present.
        For Each firstFamily In myFontsCollection.Families
            Select Case firstFamily.Name
                Case "MingLiU"
                    bInstallMingLiU = True
                Case IMingLiU
                    bInstallImingLiU = True
                Case "SimSun"
                    bInstallSimsun = True
                Case ISimSun
                    bInstallIsimsun = True
                Case INSimSun
                    bInstallINsimsun = True
                Case "MS Gothic"
                    bInstallMsGothic = True
                Case IMSGothic
                    bInstallIMsGothic = True
                Case "MS Mincho"
                    bInstallMsMincho = True
                Case IMSMincho
                    bInstallIMsMincho = True
            End Select
        Next

        CoreCtx.WriteInitLogMessage("Initializing text object toolbar (fonts)", False)

        ' These fixed names are added whatever is installed. The others are added only if their
        ' flag was set, each passed through ConvertToLogicalFontName so listed names gain the "* "
        ' prefix.
        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("Arial"))
        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("Courier New"))
        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("Georgia"))

        If bInstallMingLiU Then 'police chinoise traditionnelle
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName("MingLiU"))
        End If

        If bInstallMsGothic Then 'police japonaise
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName("MS Gothic"))
        End If

        If bInstallMsMincho Then 'police japonaise
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName("MS Mincho"))
        End If

        If bInstallSimsun Then 'Police chinoise simplifiée
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName("SimSun"))
        End If

        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("Times New Roman"))
        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("Trebuchet MS"))
        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("Verdana"))
        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("Webdings"))

        If bInstallImingLiU Then 'police chinoise traditionnelle suisse
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName(IMingLiU))
        End If

        If bInstallIsimsun Then 'Police chinoise simplifiée suisse
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName(ISimSun))
        End If

        If bInstallINsimsun Then 'Police chinoise simplifiée suisse
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName(INSimSun))
        End If

        If bInstallIMsGothic Then 'police japonaise
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName(IMSGothic))
        End If

        If bInstallIMsMincho Then 'police japonaise
            ribTextFontCombo.Items.Add(ConvertToLogicalFontName(IMSMincho))
        End If

        ' The separator string is not one of the marked names, so it passes through unchanged.
        ' Every installed family then follows, so a marked family appears twice: once with "* "
        ' above the line and once plain below it.
        ribTextFontCombo.Items.Add(ConvertToLogicalFontName("---------------------------------------------------------"))

        For Each firstFamily In myFontsCollection.Families
            ' With the RemoveGras feature on, families whose upper-cased name ends in "GRAS" or
            ' "ITALIQUE" are skipped. The empty Then branch is what skips them.
            If Context.AppCtx.Config.Features.RemoveGras = True And (firstFamily.Name.ToUpper.EndsWith("GRAS") Or firstFamily.Name.ToUpper.EndsWith("ITALIQUE")) Then
            Else
                ribTextFontCombo.Items.Add(firstFamily.Name)
            End If
        Next

        ' Builds the colour combo from 17 RGB entries whose labels come from ResManString. The
        ' last entry, keyed COLCUSTOM, is created with the same RGB as white.
        ribTextColorCombo.Items.Add(New TextColor(0, 0, 0, CoreCtx.ResManString.GetString("COLBLACK")))
        ribTextColorCombo.Items.Add(New TextColor(255, 255, 255, CoreCtx.ResManString.GetString("COLWHITE")))
        ribTextColorCombo.Items.Add(New TextColor(255, 0, 0, CoreCtx.ResManString.GetString("COLRED")))
        ribTextColorCombo.Items.Add(New TextColor(0, 255, 0, CoreCtx.ResManString.GetString("COLGREEN")))
        ribTextColorCombo.Items.Add(New TextColor(0, 0, 255, CoreCtx.ResManString.GetString("COLBLUE")))
        ribTextColorCombo.Items.Add(New TextColor(255, 255, 0, CoreCtx.ResManString.GetString("COLYELLOW")))
        ribTextColorCombo.Items.Add(New TextColor(255, 0, 255, CoreCtx.ResManString.GetString("COLMAGENTA")))
        ribTextColorCombo.Items.Add(New TextColor(0, 255, 255, CoreCtx.ResManString.GetString("COLCYAN")))
        ribTextColorCombo.Items.Add(New TextColor(128, 0, 0, CoreCtx.ResManString.GetString("COLDARKRED")))
        ribTextColorCombo.Items.Add(New TextColor(0, 128, 0, CoreCtx.ResManString.GetString("COLDARKGREEN")))
        ribTextColorCombo.Items.Add(New TextColor(0, 0, 128, CoreCtx.ResManString.GetString("COLDARKBLUE")))
        ribTextColorCombo.Items.Add(New TextColor(128, 128, 0, CoreCtx.ResManString.GetString("COLKAKI")))
        ribTextColorCombo.Items.Add(New TextColor(128, 0, 128, CoreCtx.ResManString.GetString("COLPURPLE")))
        ribTextColorCombo.Items.Add(New TextColor(0, 128, 128, CoreCtx.ResManString.GetString("COLDARKCYAN")))
        ribTextColorCombo.Items.Add(New TextColor(192, 192, 192, CoreCtx.ResManString.GetString("COLGREY")))
        ribTextColorCombo.Items.Add(New TextColor(128, 128, 128, CoreCtx.ResManString.GetString("COLDARKGREY")))
        ribTextColorCombo.Items.Add(New TextColor(255, 255, 255, CoreCtx.ResManString.GetString("COLCUSTOM")))
    End Sub

    Public Sub CustomPreviewKeyDown(ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        Me.ribGrpActions.CustomPreviewKeyDown(e)
    End Sub

    ''' <summary>
    ''' Prefixes "* " to each name in the fixed list, including the localized names held in the
    ''' shared fields, and returns all other names unchanged. For example, a listed name N becomes
    ''' "* N", two characters longer.
    ''' </summary>
    Public Shared Function ConvertToLogicalFontName(ByVal fontin As String) As String
        If fontin <> "Arial" And
            fontin <> "Courier New" And
            fontin <> "Georgia" And
            fontin <> "Times New Roman" And
            fontin <> "MingLiU" And
            fontin <> IMingLiU And
            fontin <> "SimSun" And
            fontin <> ISimSun And
            fontin <> INSimSun And
            fontin <> "MS Gothic" And
            fontin <> IMSGothic And
            fontin <> "MS Mincho" And
            fontin <> IMSMincho Then
            Return fontin
        Else
            Return "* " & fontin
        End If
    End Function

    ''' <summary>
    ''' Reverses ConvertToLogicalFontName. If the first character is "*", Mid from position 3 drops
    ''' the first two characters, so "* N" returns "N". Any name starting with "*" is treated this
    ''' way. An empty string fails on Chars(0).
    ''' </summary>
    Friend Shared Function ConvertToPhysicalFontName(ByVal fontin As String) As String
        If fontin.Chars(0) <> "*" Then
            Return fontin
        Else
            Return Mid(fontin, 3, fontin.Length)
        End If
    End Function

    ''' <summary>
    ''' Mobile only. Applies a content alignment to each selected object whose
    ''' NeedContentAlignmentToolbar is 1. The undo marks around the loop group all these edits
    ''' together.
    ''' </summary>
    Private Sub UpdateContentAlignment(ByVal position As Integer)
        If Not CoreCtx.IsMobile Then
            Exit Sub
        End If

        If m_context?.Kernel Is Nothing Then
            Exit Sub
        End If

        If UpdateToolbar.IsProcessing Then
            Exit Sub
        End If

        Dim names As String() = LMWebCreatorCommon.Context.AppCtx.Doc.GetListNameSelect
        If names Is Nothing Then
            Return
        End If

        m_context.Kernel.UndoPropertyMarkBegin(False)

        For Each objName In names
            Dim KOBJ As CLMObject = m_context.Kernel.GetObjectFromName(objName)
            If KOBJ IsNot Nothing AndAlso KOBJ.NeedContentAlignmentToolbar = 1 Then
                SetContentAlignment(KOBJ, position)
            End If
        Next

        m_context.Kernel.UndoPropertyMarkEnd(False)
    End Sub

    ''' <summary>
    ''' Climbs from obj to the nearest object that can be a parent. Because obj is ByRef, the
    ''' caller's variable is replaced by that ancestor.
    ''' </summary>
    Private Sub SetContentAlignment(ByRef obj As CLMObject, ByVal position As Integer)
        If UpdateToolbar.IsProcessing Then
            Exit Sub
        End If

        If m_context?.Kernel Is Nothing Then
            Exit Sub
        End If

        If Not CoreCtx.IsMobile Then
            Exit Sub
        End If

        While Not obj.IsCanBeParent
            obj = obj.GetParentObject
        End While

        ' The FormApp flag is raised while the container and its children are changed and lowered
        ' at the end.
        KernelCtx.FormApp.m_InEventContentAlignmentToolbar = True
        m_context.Kernel.Inner.PushUndoModifyObject(obj, True)

        Dim childs As String()
        obj.GetChildsName(childs)

        Dim FLOAT As FLOAT
        Dim elm As CLMObject

        ' Positions 0, 1 and 2 all give LEFT, and 3 gives RIGHT. Any other value leaves FLOAT at
        ' the enum's default value, while IsChildsAlign still stores the raw position.
        Select Case position
            Case 0
                FLOAT = RibAcceuilTab.FLOAT.LEFT
            Case 1
                FLOAT = RibAcceuilTab.FLOAT.LEFT
            Case 2
                FLOAT = RibAcceuilTab.FLOAT.LEFT
            Case 3
                FLOAT = RibAcceuilTab.FLOAT.RIGHT
        End Select

        obj.IsChildsAlign = position

        ' Each child is pushed onto undo before its floating changes. ReflectSizeChange and
        ' PlaceFloatingBoxs then lay the container out again. When several selected objects share
        ' a container, that container is processed once per object.
        For i As Integer = 0 To UBound(childs)
            m_context.Kernel.Inner.GetObjectFromName(childs(i), elm)
            If elm IsNot Nothing Then
                m_context.Kernel.Inner.PushUndoModifyObject(elm, True)
                elm.floating = FLOAT
            End If
        Next

        m_context.Kernel.Inner.ReflectSizeChange(obj.objectname)
        m_context.Kernel.Inner.PlaceFloatingBoxs()

        KernelCtx.FormApp.m_InEventContentAlignmentToolbar = False
    End Sub

    ''' <summary>
    ''' Mobile only. This is all or nothing: if any selected object has NeedRelativeAlignmentToolbar
    ''' = 0, nothing is changed. Both the relative-alignment and docking flags are raised for the
    ''' duration.
    ''' </summary>
    Private Sub UpdateRelativeAlignment(ByVal position As RELATIVE_ALIGNMENT)
        If UpdateToolbar.IsProcessing Then
            Exit Sub
        End If

        If m_context?.Kernel Is Nothing Then
            Exit Sub
        End If

        If Not CoreCtx.IsMobile Then
            Exit Sub
        End If

        Dim names() As String = LMWebCreatorCommon.Context.AppCtx.Doc.GetListNameSelect
        If names Is Nothing Then
            Return
        End If

        Dim OK As Boolean = True

        For Each name As String In names
            If LMWebCreatorCommon.Context.AppCtx.Doc.GetObjectFromName(name).NeedRelativeAlignmentToolbar = 0 Then
                OK = False
                Exit For
            End If
        Next

        If Not OK Then
            Exit Sub
        End If

        KernelCtx.FormApp.m_InEventRelativeAlignmentToolbar = True
        KernelCtx.FormApp.m_InEventDockingToolbar = True

        m_context.Kernel.UndoPropertyMarkBegin(False)

        For Each name As String In names
            Dim KOBJ As CLMObject = LMWebCreatorCommon.Context.AppCtx.Doc.GetObjectFromName(name)

            m_context.Kernel.Inner.PushUndoModifyObject((KOBJ), True)

            ' Starts from the object's current floating, dock and clear values, and only the one
            ' the chosen position refers to is changed. LINE_BREAK sets clear to 3 when its button
            ' is pressed and to 0 otherwise.
            Dim floating As FLOAT = KOBJ.floating
            Dim dock As Integer = KOBJ.DockInParent
            Dim clear As Integer = KOBJ.clear

            Select Case position
                Case RELATIVE_ALIGNMENT.NONE
                    dock = 0
                Case RELATIVE_ALIGNMENT.LEFT
                    floating = RibAcceuilTab.FLOAT.LEFT
                Case RELATIVE_ALIGNMENT.RIGHT
                    floating = RibAcceuilTab.FLOAT.RIGHT
                Case RELATIVE_ALIGNMENT.TOP
                    dock = 1
                Case RELATIVE_ALIGNMENT.BOTTOM
                    dock = 2
                Case RELATIVE_ALIGNMENT.LINE_BREAK
                    If ribRelativeAlignmentLineBreak.Pressed Then
                        clear = 3
                    Else
                        clear = 0
                    End If
            End Select

            ' Choosing left or right floating resets the parent's child alignment to 0.
            If position = RELATIVE_ALIGNMENT.LEFT Or position = RELATIVE_ALIGNMENT.RIGHT Then
                KOBJ.GetParentObject.IsChildsAlign = 0
            End If

            ' Any non-zero dock, whether new (TOP 1, BOTTOM 2) or kept from before, forces LEFT
            ' floating, full width and no margins. For example, choosing RIGHT on an object
            ' already docked at 1 still ends with LEFT.
            If dock Then
                floating = RibAcceuilTab.FLOAT.LEFT
                KOBJ.IsFullWidth = True
                KOBJ.margin = False
                KOBJ.margin_bottom = False
                KOBJ.margin_left = False
                KOBJ.margin_right = False
                KOBJ.margin_top = False

                Dim childs As String()
                KOBJ.GetParentObject.GetChildsName(childs)

                ' Only one child per parent may hold a given dock value. If a sibling already has
                ' dock 1 and TOP is chosen, that sibling is reset to 0. The object itself may be
                ' reset here too, but the assignment below restores its value.
                For i As Integer = 0 To UBound(childs)
                    Dim Child_KOBJ As CLMObject = m_context.Kernel.GetObjectFromName(childs(i))
                    If Child_KOBJ IsNot Nothing AndAlso Child_KOBJ.DockInParent = dock Then
                        m_context.Kernel.Inner.PushUndoModifyObject(Child_KOBJ, True)
                        Child_KOBJ.DockInParent = 0
                    End If
                Next
            End If

            KOBJ.floating = floating
            KOBJ.DockInParent = dock
            KOBJ.clear = clear

            m_context.Kernel.Inner.ReflectSizeChange(KOBJ.objectname)
        Next

        ' Floating boxes are placed once after all objects are updated, and then the undo mark is
        ' closed.
        m_context.Kernel.Inner.PlaceFloatingBoxs()
        m_context.Kernel.UndoPropertyMarkEnd(False)

        KernelCtx.FormApp.m_InEventRelativeAlignmentToolbar = False
        KernelCtx.FormApp.m_InEventDockingToolbar = False
    End Sub
End Class
