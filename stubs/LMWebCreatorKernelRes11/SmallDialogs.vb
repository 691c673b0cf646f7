' Stand-in for the small dialogs and helpers of the maker's LMWebCreatorKernelRes11 library (not to be had): page choice, page creation and naming, palette choice, meta tag generation and colour choice, built in code.
Imports LMHypKernelWrp11
Imports LMWebCreatorPageRes11

Namespace Global.LMWebCreatorKernelRes11

    Public Class FormPageChooser
        Inherits Form

        Public Delegate Function NewPageHandler(parent As Control, kernel As CLMKernel, ByRef pagename As String, ByRef newPageWebExtension As String) As Boolean

        Public Property NewPageAction As NewPageHandler
        Private m_kernel As CLMKernel
        Private m_list As New ListBox With {.Left = 12, .Top = 12, .Width = 268, .Height = 200}

        Public Sub New(kernel As CLMKernel)
            m_kernel = kernel
            Dim newPage As New Button With {.Text = "New page...", .Left = 12, .Top = 218, .Width = 100}
            AddHandler newPage.Click, AddressOf NewPage_Click
            Dim ok = SmallForm.Build(Me, "Choose a page", 282, m_list, newPage)
            AddHandler ok.Click, AddressOf Ok_Click
            LoadPages()
        End Sub

        Public Property PageName As String
            Get
                Return CStr(m_list.SelectedItem)
            End Get
            Set(value As String)
                m_list.SelectedItem = value
            End Set
        End Property

        Private Sub LoadPages()
            m_list.Items.Clear()
            For Each f In IO.Directory.GetFiles(m_kernel.Project.Folder, "*.pag", IO.SearchOption.AllDirectories)
                m_list.Items.Add(m_kernel.Project.RelativeToFolder(f))
            Next
        End Sub

        Private Sub NewPage_Click(sender As Object, e As EventArgs)
            Dim pagename As String = Nothing, extension As String = Nothing
            If NewPageAction IsNot Nothing AndAlso NewPageAction(Me, m_kernel, pagename, extension) Then
                LoadPages()
                PageName = m_kernel.Project.RelativeToFolder(pagename)
            End If
        End Sub

        Private Sub Ok_Click(sender As Object, e As EventArgs)
            If m_list.SelectedItem Is Nothing Then DialogResult = DialogResult.None
        End Sub
    End Class

    Public Class FormCreateNewPage
        Inherits Form

        Private m_kernel As CLMKernel
        Private m_templates As Dictionary(Of String, String)
        Private m_list As New ListBox With {.Left = 12, .Top = 12, .Width = 268, .Height = 150}
        Private m_name As New TextBox With {.Left = 100, .Top = 170, .Width = 180}
        Private m_filename As String

        Public ReadOnly Property PageExtension As String = ".html"

        Public Sub New(kernel As CLMKernel, templates As Dictionary(Of String, String))
            m_kernel = kernel
            m_templates = templates
            m_list.Items.AddRange(templates.Keys.ToArray())
            m_list.SelectedIndex = 0
            Dim ok = SmallForm.Build(Me, "New page", 235, m_list, New Label With {.Text = "Page name", .Left = 12, .Top = 173}, m_name)
            AddHandler ok.Click, AddressOf Ok_Click
        End Sub

        Public Function GetPageFilename() As String
            Return m_filename
        End Function

        Private Sub Ok_Click(sender As Object, e As EventArgs)
            Dim file As String = IO.Path.Combine(m_kernel.Project.Folder, m_name.Text.Trim() & ".pag")
            If m_name.Text.Trim() = "" OrElse m_name.Text.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 OrElse IO.File.Exists(file) Then
                MessageBox.Show(Me, "Choose another page name.", Text)
                DialogResult = DialogResult.None
                Return
            End If
            Dim template As String = m_templates(CStr(m_list.SelectedItem))
            If template <> "" AndAlso Not IO.Path.IsPathRooted(template) Then template = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), template)
            If IO.File.Exists(template) Then
                IO.File.Copy(template, file)
            Else
                CLMKernel.WritePage(New LMHypPageWRP11.CLMPage(Nothing, file), file)
            End If
            m_filename = file
        End Sub
    End Class

    Public Class FormPageName
        Inherits Form

        Private m_folder As String
        Private m_name As New TextBox With {.Left = 100, .Top = 12, .Width = 180}

        Public Property Filename As String

        Public Sub New(folder As String, kernel As CLMKernel)
            m_folder = folder
            Dim ok = SmallForm.Build(Me, "Page name", 80, New Label With {.Text = "Page name", .Left = 12, .Top = 15}, m_name)
            AddHandler ok.Click, AddressOf Ok_Click
        End Sub

        Private Sub Ok_Click(sender As Object, e As EventArgs)
            Filename = IO.Path.Combine(m_folder, m_name.Text.Trim() & ".pag")
            If m_name.Text.Trim() = "" OrElse m_name.Text.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 OrElse IO.File.Exists(Filename) Then
                MessageBox.Show(Me, "Choose another page name.", Text)
                DialogResult = DialogResult.None
            End If
        End Sub
    End Class

    Public Class FormSelectPalette
        Inherits Form

        Public ListBoxPalettes As New ListBox With {.Left = 12, .Top = 12, .Width = 268, .Height = 200}

        Public Sub New()
            SmallForm.Build(Me, "Palettes", 250, ListBoxPalettes)
            Dim libFolder As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "Lib")
            If IO.Directory.Exists(libFolder) Then ListBoxPalettes.Items.AddRange(IO.Directory.GetFiles(libFolder, "*.lmpal", IO.SearchOption.AllDirectories))
        End Sub

        Public Sub New(kernel As CLMKernel)
            Me.New()
            If kernel.Project.Folder <> "" Then ListBoxPalettes.Items.AddRange(IO.Directory.GetFiles(kernel.Project.Folder, "*.lmpal"))
            ListBoxPalettes.SelectedItem = kernel.PaletteFilename
        End Sub
    End Class

    Public Class FormMetaGenerator
        Inherits Form

        Public blnOkPressed As Boolean
        Public generatedtexte As String
        Private m_description As New TextBox With {.Left = 100, .Top = 12, .Width = 180}
        Private m_keywords As New TextBox With {.Left = 100, .Top = 42, .Width = 180}
        Private m_author As New TextBox With {.Left = 100, .Top = 72, .Width = 180}

        Public Sub New(kernel As CLMKernel)
            Dim ok = SmallForm.Build(Me, "Meta tags", 140, New Label With {.Text = "Description", .Left = 12, .Top = 15}, m_description,
                                     New Label With {.Text = "Keywords", .Left = 12, .Top = 45}, m_keywords,
                                     New Label With {.Text = "Author", .Left = 12, .Top = 75}, m_author)
            AddHandler ok.Click, AddressOf Ok_Click
        End Sub

        Private Sub Ok_Click(sender As Object, e As EventArgs)
            Dim names As String() = {"description", "keywords", "author"}
            Dim boxes As TextBox() = {m_description, m_keywords, m_author}
            Dim tags As New List(Of String)
            For i As Integer = 0 To 2
                If boxes(i).Text <> "" Then tags.Add("<meta name=""" & names(i) & """ content=""" & Web.HttpUtility.HtmlAttributeEncode(boxes(i).Text) & """>")
            Next
            generatedtexte = String.Join(vbCrLf, tags)
            blnOkPressed = True
        End Sub
    End Class

    Public Class Util
        Public Shared Function ChooseColor(kernel As CLMKernel, owner As Form, initial As Color, ByRef chosen As Color) As Boolean
            Using dlg As New ColorDialog With {.Color = initial, .FullOpen = True}
                ColorPickerState.ColorPickerDlg = New ColorPickerState.Picker(dlg)
                ColorPickerState.Open = True
                Try
                    If dlg.ShowDialog(owner) <> DialogResult.OK Then Return False
                Finally
                    ColorPickerState.Open = False
                End Try
                chosen = dlg.Color
                Return True
            End Using
        End Function

        Public Function GetNewPageFromLibrairie(owner As Form, kernel As CLMKernel, ByRef filename As String, ByRef webExtension As String) As Boolean
            Dim templates As New Dictionary(Of String, String) From {{"Blank page", ""}}
            Dim folder As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "Lib", "Pages")
            If IO.Directory.Exists(folder) Then
                For Each f In IO.Directory.GetFiles(folder, "*.pag")
                    templates(IO.Path.GetFileNameWithoutExtension(f)) = f
                Next
            End If
            Using dlg As New FormCreateNewPage(kernel, templates)
                If dlg.ShowDialog(owner) <> DialogResult.OK Then Return False
                filename = dlg.GetPageFilename()
                webExtension = dlg.PageExtension
                Return True
            End Using
        End Function
    End Class

    ''' <summary>The colour picker's shared state: whether it is open, and the open picker, to which the main window's pipette gives the colour under the cursor.</summary>
    Public Class ColorPickerState
        Public Shared Open As Boolean
        Public Shared ColorPickerDlg As Picker

        Public Class Picker
            Private ReadOnly m_dialog As ColorDialog
            Public Sub New(dialog As ColorDialog)
                m_dialog = dialog
            End Sub
            Public Sub SetColor(c As Color)
                m_dialog.Color = c
            End Sub
        End Class
    End Class

End Namespace
