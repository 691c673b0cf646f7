' Stand-in for the Crownwood.Magic docking library (commercial, not served by any registry): plain WinForms.
Imports System.ComponentModel
Imports System.Xml.Linq

Namespace Global.Crownwood.Magic.Common
    Public Enum VisualStyle
        IDE
    End Enum
End Namespace

Namespace Global.Crownwood.Magic.Menus
    Public Class PopupMenu
        Inherits ContextMenuStrip
    End Class
End Namespace

Namespace Global.Crownwood.Magic.Controls
    Public Class TabControl
        Inherits System.Windows.Forms.TabControl

        Public Property PositionTop As Boolean
            Get
                Return Alignment = TabAlignment.Top
            End Get
            Set(value As Boolean)
                Alignment = If(value, TabAlignment.Top, TabAlignment.Bottom)
            End Set
        End Property
    End Class
End Namespace

Namespace Global.Crownwood.Magic.Docking
    ''' <summary>
    ''' Only DockRight is defined in this stub; the library's enum also names the other sides and
    ''' floating.
    ''' </summary>
    Public Enum State
        DockRight
    End Enum

    ''' <summary>A control shown in a docked window, under a title.</summary>
    Public Class Content
        Public Property Title As String
        Public Property Control As System.Windows.Forms.Control
        Public Property DisplaySize As Size
        Public Property AutoHideSize As Size
        Public Property CaptionBar As Boolean = True
        Public Property CloseButton As Boolean = True
        Public Property HideButton As Boolean = True
        Friend Window As WindowContent
        Friend Page As TabPage
        Friend Shown As Boolean

        Public Sub BringToFront()
            If Window IsNot Nothing AndAlso Shown Then Window.Tabs.SelectedTab = Page
        End Sub
    End Class

    Public Class ContentCollection
        Inherits System.Collections.ObjectModel.Collection(Of Content)

        Private ReadOnly m_manager As DockingManager

        Friend Sub New(manager As DockingManager)
            m_manager = manager
        End Sub

        ''' <summary>
        ''' The image list and image index are ignored here, so no tab ever shows an icon, while the
        ''' library keeps them on the content and draws that image beside its title.
        ''' </summary>
        Public Overloads Function Add(control As System.Windows.Forms.Control, title As String, imageList As ImageList, imageIndex As Integer) As Content
            Dim c As New Content With {.Control = control, .Title = title, .DisplaySize = New Size(250, 400)}
            Add(c)
            Return c
        End Function

        Protected Overrides Sub RemoveItem(index As Integer)
            m_manager.Detach(Me(index))
            MyBase.RemoveItem(index)
        End Sub
    End Class

    ''' <summary>A panel docked beside the client area, holding its contents as tabs under a caption.</summary>
    Public Class WindowContent
        Inherits System.Windows.Forms.Panel

        Public Property RedockAllowed As Boolean = True
        Friend ReadOnly Tabs As New Crownwood.Magic.Controls.TabControl With {.Dock = DockStyle.Fill}
        Friend ReadOnly Caption As New System.Windows.Forms.Panel With {.Dock = DockStyle.Top, .Height = 20}
        Friend ReadOnly Splitter As New Splitter With {.Dock = DockStyle.Right}
        Private ReadOnly m_title As New System.Windows.Forms.Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly m_close As New System.Windows.Forms.Button With {.Dock = DockStyle.Right, .Width = 20, .Text = "x", .FlatStyle = FlatStyle.Flat}
        Private ReadOnly m_hide As New System.Windows.Forms.Button With {.Dock = DockStyle.Right, .Width = 20, .Text = "-", .FlatStyle = FlatStyle.Flat}
        Private ReadOnly m_manager As DockingManager

        Friend Sub New(manager As DockingManager)
            m_manager = manager
            Dock = DockStyle.Right
            Caption.Controls.Add(m_title)
            Caption.Controls.Add(m_hide)
            Caption.Controls.Add(m_close)
            Controls.Add(Tabs)
            Controls.Add(Caption)
            AddHandler Tabs.SelectedIndexChanged, Sub() UpdateCaption()
            AddHandler m_close.Click, Sub() m_manager.HideContent(Current)
            AddHandler m_hide.Click, Sub()
                                         For Each c As Content In m_manager.Contents.Where(Function(x) x.Window Is Me AndAlso x.Shown).ToList()
                                             m_manager.HideContent(c)
                                         Next
                                     End Sub
            AddHandler Tabs.MouseUp, Sub(s, e) If e.Button = MouseButtons.Right Then m_manager.ShowMenu(Tabs, e.Location)
            AddHandler Caption.MouseUp, Sub(s, e) If e.Button = MouseButtons.Right Then m_manager.ShowMenu(Caption, e.Location)
        End Sub

        Friend ReadOnly Property Current As Content
            Get
                Return m_manager.Contents.FirstOrDefault(Function(c) c.Window Is Me AndAlso c.Shown AndAlso c.Page Is Tabs.SelectedTab)
            End Get
        End Property

        Friend Sub UpdateCaption()
            Dim c As Content = Current
            Caption.Visible = c IsNot Nothing AndAlso c.CaptionBar
            If c Is Nothing Then Return
            m_title.Text = c.Title
            m_close.Visible = c.CloseButton
            m_hide.Visible = c.HideButton
        End Sub
    End Class

    ''' <summary>Docks contents on the right of the form's client area, hides and shows them and keeps their layout in a file.</summary>
    Public Class DockingManager
        Private ReadOnly m_container As ContainerControl
        Public ReadOnly Property Contents As ContentCollection
        Public Property OuterControl As System.Windows.Forms.Control

        Public Event ContentShown(c As Content, cea As EventArgs)
        Public Event ContentHidden(c As Content, cea As EventArgs)
        Public Event ContextMenu(pm As Crownwood.Magic.Menus.PopupMenu, cea As CancelEventArgs)
        Public Event TabControlCreated(tabControl As Crownwood.Magic.Controls.TabControl)

        ''' <summary>
        ''' The style argument is dropped, so every window is a plain WinForms panel with a label
        ''' and two flat buttons whatever style is asked for, unlike the library, which draws its
        ''' windows in the given visual style.
        ''' </summary>
        Public Sub New(container As ContainerControl, style As Crownwood.Magic.Common.VisualStyle)
            m_container = container
            Contents = New ContentCollection(Me)
        End Sub

        ''' <summary>
        ''' The state argument is ignored: every new window is docked on the right of the container,
        ''' whereas the library places the window on the side, or floating, that the state names.
        ''' </summary>
        Public Function AddContentWithState(c As Content, state As State) As WindowContent
            Dim wc As New WindowContent(Me) With {.Width = c.DisplaySize.Width}
            m_container.Controls.Add(wc)
            m_container.Controls.Add(wc.Splitter)
            Dim index As Integer = 0
            While m_container.Controls(index).Dock = DockStyle.Fill OrElse m_container.Controls(index).Dock = DockStyle.None
                index += 1
            End While
            m_container.Controls.SetChildIndex(wc, index)
            m_container.Controls.SetChildIndex(wc.Splitter, index)
            RaiseEvent TabControlCreated(wc.Tabs)
            AddContentToWindowContent(c, wc)
            Return wc
        End Function

        Public Sub AddContentToWindowContent(c As Content, wc As WindowContent)
            If c Is Nothing OrElse wc Is Nothing Then Return
            Detach(c)
            c.Window = wc
            ShowContent(c)
        End Sub

        Public Sub ShowAllContents()
            For Each c As Content In Contents
                ShowContent(c)
            Next
        End Sub

        Friend Sub ShowContent(c As Content)
            If c.Shown OrElse c.Window Is Nothing OrElse c.Window.IsDisposed Then Return
            c.Page = New TabPage(c.Title)
            Dim f As Form = TryCast(c.Control, Form)
            If f IsNot Nothing Then
                f.TopLevel = False
                f.FormBorderStyle = FormBorderStyle.None
            End If
            c.Control.Dock = DockStyle.Fill
            c.Page.Controls.Add(c.Control)
            c.Control.Visible = True
            c.Window.Tabs.TabPages.Add(c.Page)
            c.Shown = True
            c.Window.Visible = True
            c.Window.Splitter.Visible = True
            c.Window.UpdateCaption()
            RaiseEvent ContentShown(c, EventArgs.Empty)
        End Sub

        Friend Sub HideContent(c As Content)
            If c Is Nothing OrElse Not c.Shown Then Return
            c.Window.Tabs.TabPages.Remove(c.Page)
            c.Page.Controls.Remove(c.Control)
            c.Page.Dispose()
            c.Page = Nothing
            c.Shown = False
            If c.Window.Tabs.TabPages.Count = 0 Then
                c.Window.Visible = False
                c.Window.Splitter.Visible = False
            End If
            c.Window.UpdateCaption()
            RaiseEvent ContentHidden(c, EventArgs.Empty)
        End Sub

        Friend Sub Detach(c As Content)
            Dim wc As WindowContent = c.Window
            If wc Is Nothing Then Return
            HideContent(c)
            c.Window = Nothing
            If Not Contents.Any(Function(x) x.Window Is wc) Then
                m_container.Controls.Remove(wc.Splitter)
                m_container.Controls.Remove(wc)
                wc.Dispose()
            End If
        End Sub

        Friend Sub ShowMenu(owner As System.Windows.Forms.Control, at As Point)
            Dim pm As New Crownwood.Magic.Menus.PopupMenu()
            For Each c As Content In Contents
                Dim content As Content = c
                Dim item As New ToolStripMenuItem(c.Title) With {.Checked = c.Shown}
                AddHandler item.Click, Sub() If content.Shown Then HideContent(content) Else ShowContent(content)
                pm.Items.Add(item)
            Next
            Dim cea As New CancelEventArgs()
            RaiseEvent ContextMenu(pm, cea)
            If Not cea.Cancel Then pm.Show(owner, at)
        End Sub

        Public Sub SaveConfigToFile(filename As String)
            Dim root As New XElement("DockingConfig")
            For Each c As Content In Contents
                Dim width As Integer = If(c.Window IsNot Nothing AndAlso c.Window.Visible, c.Window.Width, c.DisplaySize.Width)
                root.Add(New XElement("Content", New XAttribute("title", c.Title), New XAttribute("visible", c.Shown),
                                      New XAttribute("width", width), New XAttribute("height", c.DisplaySize.Height)))
            Next
            root.Save(filename)
        End Sub

        Public Sub LoadConfigFromFile(filename As String)
            For Each e As XElement In XElement.Load(filename).Elements("Content")
                Dim c As Content = Contents.FirstOrDefault(Function(x) x.Title = CStr(e.Attribute("title")))
                If c Is Nothing Then Continue For
                c.DisplaySize = New Size(CInt(e.Attribute("width")), CInt(e.Attribute("height")))
                If c.Window IsNot Nothing Then c.Window.Width = c.DisplaySize.Width
                If CBool(e.Attribute("visible")) Then ShowContent(c) Else HideContent(c)
            Next
        End Sub
    End Class
End Namespace
