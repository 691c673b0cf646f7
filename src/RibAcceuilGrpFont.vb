' Ribbon group holding the font name, size and colour combo boxes and the bold, italic and
' underline toggle buttons, each exposed read-only within the assembly.
Partial Public Class RibAcceuilGrpFont
    Inherits Elegant.Ui.RibbonGroup

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each property returns the designer-created control itself, so callers read and change that
    ''' live control rather than a copy.
    ''' </summary>
    Friend ReadOnly Property FontTextCombo() As Elegant.Ui.ComboBox
        Get
            Return ribTextFontCombo
        End Get
    End Property
    Friend ReadOnly Property FontTextSizeCombo() As Elegant.Ui.ComboBox
        Get
            Return ribTextFontSizeCombo
        End Get
    End Property
    Friend ReadOnly Property FontTextColorCombo() As Elegant.Ui.ComboBox
        Get
            Return ribTextColorCombo
        End Get
    End Property
    Friend ReadOnly Property FontTextBoldButton() As Elegant.Ui.ToggleButton
        Get
            Return ribTextBold
        End Get
    End Property
    Friend ReadOnly Property FontTextItalicButton() As Elegant.Ui.ToggleButton
        Get
            Return ribTextItalic
        End Get
    End Property
    Friend ReadOnly Property FontTextUnderlineButton() As Elegant.Ui.ToggleButton
        Get
            Return ribTextUnderline
        End Get
    End Property

End Class
