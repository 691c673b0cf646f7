' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Imports System.ComponentModel

Namespace Global.Elegant.Ui

    ''' <summary>Base of the Elegant controls: designer properties with no effect here, images, and the command named by CommandName.</summary>
    Public Class Control
        Inherits System.Windows.Forms.Control
        Implements ISupportInitialize

        Private m_commandName As String

        Public Property Id As Object
        Public Property KeyTip As Object
        Public Property InformativenessFixedLevel As Object
        Public Property InformativenessMinimumLevel As Object
        Public Property InformativenessMaximumLevel As Object
        Public Property ImageToTextSpace As Integer
        Public ReadOnly Property SmallImages As New ControlImageSet
        Public ReadOnly Property LargeImages As New ControlImageSet

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            SetStyle(ControlStyles.StandardDoubleClick, False)
        End Sub

        Public Property CommandName As String
            Get
                Return m_commandName
            End Get
            Set(value As String)
                m_commandName = value
                Command.Bind(Me, value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim c As Command = Command.Named(m_commandName)
            If c IsNot Nothing AndAlso c.Enabled Then c.Execute(Me)
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then PerformLayout()
        End Sub

        ''' <summary>True when the child is to be laid out: its own Visible flag, which reads False while this control is hidden.</summary>
        Friend Function Shown(child As System.Windows.Forms.Control) As Boolean
            Return child.Visible OrElse Not Visible
        End Function

        Friend Shared Sub DrawText(g As Graphics, text As String, font As Font, r As Rectangle, enabled As Boolean, flags As TextFormatFlags)
            TextRenderer.DrawText(g, text, font, r, If(enabled, SystemColors.ControlText, SystemColors.GrayText), flags Or TextFormatFlags.EndEllipsis)
        End Sub

        Friend Shared Sub DrawFace(g As Graphics, r As Rectangle, hot As Boolean, pressed As Boolean)
            If Not hot AndAlso Not pressed Then Return
            Using b As New SolidBrush(If(pressed, Color.FromArgb(255, 214, 150), Color.FromArgb(255, 236, 190)))
                g.FillRectangle(b, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
            g.DrawRectangle(Pens.Goldenrod, r.X, r.Y, r.Width - 1, r.Height - 1)
        End Sub
    End Class

    ''' <summary>A list that tells its owner of every change.</summary>
    Public Class ItemList(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Private ReadOnly m_changed As Action

        Friend Sub New(changed As Action)
            m_changed = changed
        End Sub

        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i As T In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            m_changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            m_changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            m_changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            m_changed()
        End Sub
    End Class

    Public Class ControlImage
        Friend ReadOnly Image As Image

        Public Sub New(state As String, image As Image)
            Me.Image = image
        End Sub
    End Class

    Public Class ControlImageSet
        Public ReadOnly Property Images As New List(Of ControlImage)

        Friend ReadOnly Property First As Image
            Get
                Return Images.Select(Function(i) i.Image).FirstOrDefault(Function(i) i IsNot Nothing)
            End Get
        End Property
    End Class

    ''' <summary>A named command: controls whose CommandName is its name run it when clicked and follow its Enabled.</summary>
    Public Class Command
        Private Shared ReadOnly s_commands As New Dictionary(Of String, Command)
        Private Shared ReadOnly s_controls As New Dictionary(Of String, List(Of System.Windows.Forms.Control))
        Friend ReadOnly Name As String
        Private m_enabled As Boolean = True

        Public Event Executed(sender As Object, e As CommandExecutedEventArgs)

        Public Sub New(name As String)
            Me.Name = name
            s_commands(name) = Me
        End Sub

        Public Property Enabled As Boolean
            Get
                Return m_enabled
            End Get
            Set(value As Boolean)
                m_enabled = value
                Dim list As List(Of System.Windows.Forms.Control) = Nothing
                If s_controls.TryGetValue(Name, list) Then
                    For Each c As System.Windows.Forms.Control In list
                        c.Enabled = value
                    Next
                End If
            End Set
        End Property

        Friend Shared Function Named(name As String) As Command
            Dim c As Command = Nothing
            If name IsNot Nothing Then s_commands.TryGetValue(name, c)
            Return c
        End Function

        Friend Shared Sub Bind(control As System.Windows.Forms.Control, name As String)
            For Each list As List(Of System.Windows.Forms.Control) In s_controls.Values
                list.Remove(control)
            Next
            If String.IsNullOrEmpty(name) Then Return
            If Not s_controls.ContainsKey(name) Then s_controls(name) = New List(Of System.Windows.Forms.Control)
            s_controls(name).Add(control)
        End Sub

        Friend Sub Execute(invoker As System.Windows.Forms.Control)
            RaiseEvent Executed(invoker, New CommandExecutedEventArgs(TryCast(invoker, Button)))
        End Sub
    End Class

    Public Class CommandExecutedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Invoker As Button

        Friend Sub New(invoker As Button)
            Me.Invoker = invoker
        End Sub
    End Class

    Public Class ControlStateChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class ScreenTip
        Public Property Text As String
    End Class

    Public Class SkinManager
        ''' <summary>Themes have no effect on the plain look.</summary>
        Public Shared Sub LoadEmbeddedTheme(theme As EmbeddedTheme, product As Product)
        End Sub
    End Class

    Public Class RibbonLicenser
        Public Shared Property LicenseKey As String
    End Class

    Public Class FormFrameSkinner
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Shared Property AllowGlass As Boolean
        Public Property Form As Form
    End Class

    Public Class ContextMenuExtenderProvider
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
    End Class

    Public Class ApplicationMenu
        Inherits Control
    End Class

    Public Class ApplicationMenuRightPanePopupMenu
        Inherits Component
    End Class

    Public Enum EmbeddedTheme
        DarkCyan
        DarkOlive
    End Enum

    Public Enum Product
        Menu
        NavigationBar
        Ribbon
    End Enum

    Public Enum RibbonGroupButtonInformativenessLevel
        SmallImageWithText
        LargeImageWithText
    End Enum

    Public Enum RibbonGroupInformativenessLevel
        Expanded
        Collapsed
    End Enum

    Public Enum RibbonApplicationButtonStyle
        Excel14
        ExcelNew
        ListTabsGreen
    End Enum

    Public Enum BackstageViewStyle
        ExcelNew
        ListTabsGreen
        OneNote2010
    End Enum

    Public Enum PopupPlacementMode
        AutomaticWithFallback
        Bottom
        BottomLeft
    End Enum

    Public Enum TabImageDisplayMode
        TextToRight
    End Enum

    Public Enum TabMeasureMode
        IsItemSize
    End Enum

    Public Enum GroupedNavigationBarBehaviorMode
        Outlook1
        Outlook2
        VS1
    End Enum

    Public Enum GroupedNavigationBarItemDisplayMode
        ImageAndText
        SmallImageAndText
        SmallImageAndTextInTwoRows
    End Enum

    Public Enum GroupedNavigationBarItemActionMode
        FirstDoubleClick
    End Enum

    Public Enum GalleryItemDrawMode
        TextAndImage
        OwnerDrawFixed
    End Enum

    Public Enum GalleryItemHeightMeasurementMode
        InnerContentHeight
        LargeImage
        TextOnly
    End Enum
End Namespace
