Imports System.Drawing
Imports System.Windows.Forms
Imports LMWebCreatorKernelRes11

' The Format tab's arrange commands, their enable rules, and z-order.
<Collection(AppCollection.Name)>
Public Class ArrangeTests
    Inherits EditTestBase

    ''' <summary>
    ''' The fixture passed in is kept by EditTestBase as m_app, and every helper used below reads it
    ''' from there.
    ''' </summary>
    Public Sub New(app As AppFixture)
        MyBase.New(app)
    End Sub

    ''' <summary>A (20,30 100x40) then B (200,150 60x20), both selected, A first.</summary>
    Private Sub WithTwo(body As Action(Of FormDocument, String, String))
        ' WithDoc closes the document and checks for error dialogs after body runs. A is a 100x40
        ' LMPANEL at (20,30) and B is a 60x20 LMBOX at (200,150). A is selected first, so it is
        ' the reference that align and same-size act against.
        WithDoc(Sub(doc)
                    Dim a = Add(doc, "LMPANEL", 20, 30, 100, 40)
                    Dim b = Add(doc, "LMBOX", 200, 150, 60, 20)
                    SelectOnly(doc, a, b)
                    body(doc, a, b)
                End Sub)
    End Sub

    ''' <summary>
    ''' The object's x, y, w and h are packed into one Rectangle, so a single Equal can check both
    ''' where an object sits and how big it is.
    ''' </summary>
    Private Function Box(doc As FormDocument, name As String) As Rectangle
        Return m_app.UIGet(Function()
                               Dim o = Obj(doc, name)
                               Return New Rectangle(o.x, o.y, o.w, o.h)
                           End Function)
    End Function

    ''' <summary>
    ''' The page size is read from the kernel, so the centring and enlarging expectations follow
    ''' whatever size a new document's page has.
    ''' </summary>
    Private Function PageSize(doc As FormDocument) As Size
        Return m_app.UIGet(Function() New Size(doc.m_kernel.Page.w, doc.m_kernel.Page.h))
    End Function

    ''' <summary>
    ''' Each expected point is B's new location, traced from A (20,30,100,40) and B (60x20). Centre
    ''' is 20+100/2-60/2 = 40 and Right is 20+100-60 = 60. Middle is 30+40/2-20/2 = 40 and Bottom is
    ''' 30+40-20 = 50. The axis that is not aligned keeps B's 200 or 150.
    ''' </summary>
    <Theory>
    <InlineData("ribSelectAlignLeft", 20, 150)>
    <InlineData("ribSelectAlignCenter", 40, 150)>
    <InlineData("ribSelectAlignRight", 60, 150)>
    <InlineData("ribSelectAlignTop", 200, 30)>
    <InlineData("ribSelectAlignMiddle", 200, 40)>
    <InlineData("ribSelectAlignBottom", 200, 50)>
    Public Sub AlignMovesTheOthersAgainstTheFirst(button As String, x As Integer, y As Integer)
        WithTwo(Sub(doc, a, b)
                    ' With two objects selected, the command has to be enabled before it is
                    ' clicked.
                    Assert.True(Enabled(Rib(button)))
                    m_app.Click(Rib(button))
                    Assert.Equal(New Point(x, y), Box(doc, b).Location)
                    ' A is the first selection, so it must keep both its place and its size.
                    Assert.Equal(New Rectangle(20, 30, 100, 40), Box(doc, a))
                End Sub)
    End Sub

    ''' <summary>
    ''' Each block below changes the selection and then reads the enabled state of a set of
    ''' commands.
    ''' </summary>
    <Fact>
    Public Sub ArrangeCommandsFollowTheSelectionRules()
        WithTwo(Sub(doc, a, b)
                    Dim app = m_app.App
                    SelectOnly(doc, a)
                    ' A single object enables centring on the page and z-order. It does not enable
                    ' align or same size, which need at least two objects.
                    Assert.Equal({False, False, True, True}, {Enabled(app.ribSelectAlignLeft), Enabled(app.ribSelectSameWidth), Enabled(app.ribSelectCenterHorz), Enabled(app.ribSelectBringToFront)})
                    ' The group is added with no position or size. Once it is in the selection,
                    ' align, centring and send-to-back are all disabled.
                    Dim g = Add(doc, "LMGRP")
                    SelectOnly(doc, a, b, g)
                    Assert.Equal({False, False, False}, {Enabled(app.ribSelectAlignLeft), Enabled(app.ribSelectCenterHorz), Enabled(app.ribSelectSendToBack)})
                    ' When the page object is selected on its own, centring, z-order and delete
                    ' are all disabled.
                    SelectOnly(doc, doc.m_kernel.GetPageObjectName())
                    Assert.Equal({False, False, False}, {Enabled(app.ribSelectCenterVert), Enabled(app.ribSelectBringToFront), Enabled(app.ribHomeDelete)})
                    ' Adding A next to the page object turns bring-to-front back on, while
                    ' centring stays off.
                    SelectOnly(doc, doc.m_kernel.GetPageObjectName(), a)
                    Assert.Equal({False, True}, {Enabled(app.ribSelectCenterHorz), Enabled(app.ribSelectBringToFront)})
                End Sub)
    End Sub

    ''' <summary>
    ''' B is 60x20 and A is 100x40. Width gives 100x20, height gives 60x40, and both together give
    ''' 100x40.
    ''' </summary>
    <Theory>
    <InlineData("ribSelectSameWidth", 100, 20)>
    <InlineData("ribSelectSameHeight", 60, 40)>
    <InlineData("ribSelectSameSizeBoth", 100, 40)>
    Public Sub SameSizeCopiesTheFirstSize(button As String, w As Integer, h As Integer)
        WithTwo(Sub(doc, a, b)
                    m_app.Click(Rib(button))
                    Assert.Equal(New Size(w, h), Box(doc, b).Size)
                End Sub)
    End Sub

    <Fact>
    Public Sub LayoutBoxesKeepPageSizedValuesTypedIntoThem()
        WithDoc(Sub(doc)
                    Dim app = m_app.App
                    ' The same typed value goes into the width, height, margin and padding boxes.
                    Dim typed = m_app.UIGet(Function() {app.ribWidth, app.ribHeight, app.ribMarginLeft, app.ribPaddingBottom}.Select(
                                                Function(box)
                                                    ' Single throws unless the box holds exactly one
                                                    ' NumericUpDown, and that editor holds exactly one
                                                    ' TextBox.
                                                    Dim editor = box.Controls.OfType(Of NumericUpDown)().Single()
                                                    editor.Controls.OfType(Of TextBox)().Single().Text = "333"
                                                    ' Leaving the box takes what was typed.
                                                    GetType(UpDownBase).GetMethod("ValidateEditText", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(editor, Nothing)
                                                    ' Value is Decimal, so 333 has to come back as 333D,
                                                    ' neither rejected nor clamped by the box's range.
                                                    Return box.Value
                                                End Function).ToArray())
                    Assert.Equal({333D, 333D, 333D, 333D}, typed)
                End Sub)
    End Sub

    ''' <summary>
    ''' The expected point uses integer division. On an 800x600 page, B (60x20) would land at
    ''' (370,290).
    ''' </summary>
    <Fact>
    Public Sub CentreOnPagePlacesTheSelectionMidPage()
        WithTwo(Sub(doc, a, b)
                    Dim page = PageSize(doc)
                    ' Only B is selected, so the two centring clicks move B alone and A stays
                    ' where it is.
                    SelectOnly(doc, b)
                    m_app.Click(m_app.App.ribSelectCenterHorz)
                    m_app.Click(m_app.App.ribSelectCenterVert)
                    Assert.Equal(New Point((page.Width - 60) \ 2, (page.Height - 20) \ 2), Box(doc, b).Location)
                End Sub)
    End Sub

    ''' <summary>
    ''' A spans x 20 to 120 and y 30 to 70. Horizontal spacing puts B at 120+10 = 130 with y still
    ''' 150, and vertical spacing puts it at 70+10 = 80 with x still 200.
    ''' </summary>
    <Theory>
    <InlineData("ribSelectSpaceHorz", 130, 150)>
    <InlineData("ribSelectSpaceVert", 200, 80)>
    Public Sub SpacingLeavesTenPixelsBetweenObjects(button As String, x As Integer, y As Integer)
        WithTwo(Sub(doc, a, b)
                    m_app.Click(Rib(button))
                    Assert.Equal(New Point(x, y), Box(doc, b).Location)
                End Sub)
    End Sub

    ''' <summary>
    ''' B starts at (200,150,60,20). Enlarging left moves its left edge to 0 and keeps its right
    ''' edge at 260, so the width becomes 260. Enlarging top keeps its bottom at 170, so the height
    ''' becomes 170. Right and bottom depend on the page size, so only that edge is compared.
    ''' </summary>
    <Theory>
    <InlineData("ribSelectEnlargeLeft")>
    <InlineData("ribSelectEnlargeTop")>
    <InlineData("ribSelectEnlargeRight")>
    <InlineData("ribSelectEnlargeBottom")>
    Public Sub EnlargeReachesThePageEdge(button As String)
        WithTwo(Sub(doc, a, b)
                    Dim page = PageSize(doc)
                    ' Each enlarge command must be enabled while A and B are selected.
                    Assert.True(Enabled(Rib(button)))
                    m_app.Click(Rib(button))
                    Dim r = Box(doc, b)
                    Select Case button
                        Case "ribSelectEnlargeLeft" : Assert.Equal(New Rectangle(0, 150, 260, 20), r)
                        Case "ribSelectEnlargeTop" : Assert.Equal(New Rectangle(200, 0, 60, 170), r)
                        Case "ribSelectEnlargeRight" : Assert.Equal(page.Width, r.Right)
                        Case Else : Assert.Equal(page.Height, r.Bottom)
                    End Select
                End Sub)
    End Sub

    ''' <summary>
    ''' Names lists objects in the kernel's order, and the new line c starts after a and b. Bringing
    ''' a to the front moves it to the end of the list, and sending c to the back moves it to the
    ''' start.
    ''' </summary>
    <Fact>
    Public Sub BringToFrontAndSendToBack()
        WithTwo(Sub(doc, a, b)
                    Dim c = Add(doc, "LMLINE")
                    SelectOnly(doc, a)
                    m_app.Click(m_app.App.ribSelectBringToFront)
                    Assert.Equal({b, c, a}, Names(doc))
                    SelectOnly(doc, c)
                    m_app.Click(m_app.App.ribSelectSendToBack)
                    Assert.Equal({c, b, a}, Names(doc))
                End Sub)
    End Sub
End Class
