Imports System.Reflection
Imports System.Windows.Forms
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11

' The text ribbon and the text context menu on a selected text object.
<Collection(AppCollection.Name)>
Public Class TextFormatTests
    Inherits EditTestBase

    ''' <summary>
    ''' Hands the shared application fixture to the base class, whose m_app field every helper and
    ''' test below uses to drive the UI thread.
    ''' </summary>
    Public Sub New(app As AppFixture)
        MyBase.New(app)
    End Sub

    ''' <summary>
    ''' Runs the test body inside WithDoc with a freshly added text object and waits until the
    ''' application is idle first, so the body sees the ribbon after the new object has been
    ''' handled.
    ''' </summary>
    Private Sub WithText(body As Action(Of FormDocument, CLMObject))
        WithDoc(Sub(doc)
                    Dim o = Obj(doc, Add(doc, "LMTXT"))
                    m_app.WaitIdle()
                    body(doc, o)
                End Sub)
    End Sub

    ''' <summary>
    ''' Reads one text-toolbar value from the object on the UI thread through its out parameter; the
    ''' tests pair codes as 1 bold, 2 italic, 3 underline, 4 colour, 5 font, 6 size, 7 bullets, 8
    ''' numbering, 9 alignment, 10 indent.
    ''' </summary>
    Private Function State(o As CLMObject, code As Integer) As String
        Return m_app.UIGet(Function()
                               Dim v As String = Nothing
                               o.GetTextToolbarState(code, v)
                               Return v
                           End Function)
    End Function

    ''' <summary>
    ''' Each style button is clicked twice on the same text, so the state must go from "1" back to
    ''' "0", proving a toggle rather than a one-way set.
    ''' </summary>
    <Theory>
    <InlineData("ribTextBold", 1)>
    <InlineData("ribTextItalic", 2)>
    <InlineData("ribTextUnderline", 3)>
    Public Sub StyleButtonTogglesTheSelectedText(button As String, code As Integer)
        WithText(Sub(doc, o)
                     Assert.True(Enabled(Rib(button)))
                     m_app.Click(Rib(button))
                     Assert.Equal("1", State(o, code))
                     m_app.Click(Rib(button))
                     Assert.Equal("0", State(o, code))
                 End Sub)
    End Sub

    <Fact>
    Public Sub TextCommandsAreOffWithoutASingleTextObject()
        ' Adding a panel leaves bold disabled; selecting the text and the panel together disables
        ' alignment; selecting the text alone enables it again.
        WithText(Sub(doc, o)
                     Dim panel = Add(doc, "LMPANEL")
                     Assert.False(Enabled(m_app.App.ribTextBold))
                     SelectOnly(doc, o.objectname, panel)
                     Assert.False(Enabled(Rib("ribTextAlignCenter")))
                     SelectOnly(doc, o.objectname)
                     Assert.True(Enabled(Rib("ribTextAlignCenter")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ContextMenuStyleActsLikeTheRib()
        WithText(Sub(doc, o)
                     ' The context-menu command is clicked on the UI thread, and its effect is
                     ' read through code 2, the same state the italic ribbon button sets.
                     m_app.UI(Sub() doc.m_contextMenus.CmdTxtItalic.PerformClick())
                     Assert.Equal("1", State(o, 2))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ParagraphAlignmentSendsItsMode()
        WithText(Sub(doc, o)
                     ' Left comes last so the loop ends at mode "0" and every click changes the
                     ' mode from the previous step: center 1, right 2, justify 3, left 0.
                     For Each pair In {(Rib("ribTextAlignCenter"), "1"), (Rib("ribTextAlignRight"), "2"), (Rib("ribTextAlignJustify"), "3"), (Rib("ribTextAlignLeft"), "0")}
                         m_app.Click(pair.Item1)
                         Assert.Equal(pair.Item2, State(o, 9))
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub BulletsAndNumberingExcludeEachOtherAndIndentSteps()
        WithText(Sub(doc, o)
                     ' Bullets set code 7 to "1"; numbering then sets code 8 and clears code 7;
                     ' two indents right and one left leave the indent level at "1".
                     m_app.Click(Rib("ribTextBullet"))
                     Assert.Equal("1", State(o, 7))
                     m_app.Click(Rib("ribTextNumbered"))
                     Assert.Equal({"0", "1"}, {State(o, 7), State(o, 8)})
                     m_app.Click(Rib("ribTextIndentRight"))
                     m_app.Click(Rib("ribTextIndentRight"))
                     m_app.Click(Rib("ribTextIndentLeft"))
                     Assert.Equal("1", State(o, 10))
                 End Sub)
    End Sub

    ''' <summary>
    ''' Sizes from 1 to 250 are kept as typed, while 251, 0 and non-numeric text leave the size at
    ''' 12, the default also seen after adding a new text.
    ''' </summary>
    <Theory>
    <InlineData("24", "24")>
    <InlineData("1", "1")>
    <InlineData("250", "250")>
    <InlineData("251", "12")>
    <InlineData("0", "12")>
    <InlineData("big", "12")>
    Public Sub FontSizeIsTakenFromOneTo250(typed As String, expected As String)
        WithText(Sub(doc, o)
                     m_app.UI(Sub() m_app.App.ribTextFontSizeCombo.Text = typed)
                     Assert.Equal(expected, State(o, 6))
                 End Sub)
    End Sub

    ''' <summary>
    ''' Matching ignores case ("verdana" gives "Verdana"), drops the leading "* " marker the combo
    ''' shows, and an unknown name falls back to "Arial".
    ''' </summary>
    <Theory>
    <InlineData("verdana", "Verdana")>
    <InlineData("* Georgia", "Georgia")>
    <InlineData("Nofont", "Arial")>
    Public Sub FontNameMustBeOneOfTheList(typed As String, expected As String)
        WithText(Sub(doc, o)
                     m_app.UI(Sub() m_app.App.ribTextFontCombo.Text = typed)
                     Assert.Equal(expected, State(o, 5))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SelectingATextShowsItsFontInTheRibbon()
        WithText(Sub(doc, o)
                     m_app.UI(Sub()
                                  o.RaiseTextToolbarEvent(5, "Georgia")
                                  o.RaiseTextToolbarEvent(6, "24")
                              End Sub)
                     ' Adding a second text moves the selection to it, so the combos show its
                     ' defaults; reselecting the first brings back its font with the "* " marker.
                     Add(doc, "LMTXT")
                     Assert.Equal({"* Arial", "12"}, m_app.UIGet(Function() {m_app.App.ribTextFontCombo.Text, m_app.App.ribTextFontSizeCombo.Text}))
                     SelectOnly(doc, o.objectname)
                     Assert.Equal({"* Georgia", "24"}, m_app.UIGet(Function() {m_app.App.ribTextFontCombo.Text, m_app.App.ribTextFontSizeCombo.Text}))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ColourComboSendsTheColourComponents()
        WithText(Sub(doc, o)
                     ' Index 2 of the colour combo yields the components "255,0,0", which code 4
                     ' reports comma-separated.
                     m_app.UI(Sub() m_app.App.ribTextColorCombo.SelectedIndex = 2)
                     Assert.Equal("255,0,0", State(o, 4))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ResetTextDropsTheFormatting()
        WithText(Sub(doc, o)
                     ' Two routes drop formatting: the strip-encoding button clears bold, and the
                     ' context-menu reset clears underline.
                     m_app.Click(m_app.App.ribTextBold)
                     m_app.Click(m_app.App.ribTextStripEncoding)
                     Assert.Equal("0", State(o, 1))
                     m_app.Click(m_app.App.ribTextUnderline)
                     m_app.UI(Sub() doc.m_contextMenus.CmdResetText.PerformClick())
                     Assert.Equal("0", State(o, 3))
                 End Sub)
    End Sub
End Class
