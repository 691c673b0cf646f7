' A dialog for editing an XML sitemap of the pages under a site folder. On first activation it
' builds an in-memory sitemap from the folder's .htm, .html, .asp and .php files, merges the
' changefreq and priority values from an existing sitemap.xml, and lists every entry in a flat
' tree. Each tree node's Tag holds its XmlNode, so the combo box edits are written straight into
' the shared document m_xmld. On OK the entries are rewritten with absolute URLs built from the
' site address and saved as sitemap.xml. The window's size and position are stored under a
' registry key taken from the kernel.
Imports Microsoft.Win32
Imports System
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Resources

Public Class FormSiteMap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while LoadWindowState is applying stored values, so SaveWindowState writes nothing
    ''' during that time.
    ''' </summary>
    Private m_loadingReg As Boolean = False
    ''' <summary>
    ''' The tree node whose combo values are still waiting to be written back by UpdateCurrentNode.
    ''' </summary>
    Private m_currenttreenode As TreeNode = Nothing
    ''' <summary>
    ''' The site folder. It is expected to end with a path separator, because it is joined directly
    ''' with "sitemap.xml" and its length is used to cut relative paths.
    ''' </summary>
    Private m_path As String
    ''' <summary>
    ''' The working sitemap. Entry 0 is the site root and holds an absolute URL; every other entry's
    ''' loc is a relative "./..." path.
    ''' </summary>
    Public m_xmld As XmlDocument
    Private m_blnInitDone As Boolean = False
    ''' <summary>
    ''' The order must match the items in ComboboChangeFreq, because the selected index is used as
    ''' an index into this array and the reverse lookup returns a position in it.
    ''' </summary>
    Private m_changefreq() As String = New String() {"always", "hourly", "daily", "weekly", "monthly", "yearly", "never"}
    Private m_ResMan As ResourceManager = New ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    Private m_kernel As LMHypKernelWrp11.CLMKernel

    Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, path As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_path = path
        m_kernel = kernel
        Call LoadWindowState()

        ' In mobile mode the icon is loaded from mobile.ico next to the executable.
        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            Dim exefile As New FileInfo(Application.ExecutablePath)
            Me.Icon = New Icon(exefile.Directory.FullName & "\mobile.ico")
        End If

    End Sub

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        ' Activated fires every time the form regains focus, so this flag limits loading to the
        ' first activation. The order matters: the root loc comes from TextWebSite, the merge
        ' writes into the document that LoadPages builds, and the tree is filled only after both.
        If m_blnInitDone = False Then
            m_blnInitDone = True
            TextWebSite.Text = LabelWebName.Text
            LoadPages()
            LoadSiteMap()
            AddInTreeview()
        End If
    End Sub

    Private Sub LoadSiteMap()

        Dim xmldoc As XmlDocument = New XmlDocument
        xmldoc.XmlResolver = Nothing
        Dim xmlnode As XmlNode
        Dim xmlnodelist As XmlNodeList

        Dim sm As String
        Try
            ' If the file is missing or cannot be read, the built entries keep their defaults.
            Dim objReader As New StreamReader(m_path & "sitemap.xml")
            sm = objReader.ReadToEnd()
            objReader.Close()
            ' Putting an empty default namespace on each url element takes it and its children out
            ' of the sitemap namespace. Without this, the unprefixed XPath "loc" in
            ' SelectSingleNode would not match them.
            sm = sm.Replace("<url>", "<url xmlns=""""" & ">")
        Catch e As Exception
            Exit Sub
        End Try

        Try
            xmldoc.LoadXml(sm)
            xmlnodelist = xmldoc.GetElementsByTagName("url")
            ' The saved root URL replaces the site address, and its values are copied into entry
            ' 0.
            TextWebSite.Text = xmlnodelist(0).SelectSingleNode("loc").InnerText
            Dim getxml As XmlNodeList = m_xmld.GetElementsByTagName("url")

            getxml(0).SelectSingleNode("loc").InnerXml = xmlnodelist(0).SelectSingleNode("loc").InnerXml
            getxml(0).SelectSingleNode("changefreq").InnerText = xmlnodelist(0).SelectSingleNode("changefreq").InnerText
            getxml(0).SelectSingleNode("priority").InnerText = xmlnodelist(0).SelectSingleNode("priority").InnerText

            For i As Integer = 1 To xmlnodelist.Count - 1
                Dim a As Object = xmlnodelist(i).SelectSingleNode("loc").InnerText
                Dim b As String = "." & Mid$(a, TextWebSite.Text.Length)
                xmlnode = Find(b)
                ' Saved URLs that no longer match a page on disk are dropped.
                If xmlnode IsNot Nothing Then
                    xmlnode.SelectSingleNode("changefreq").InnerText = xmlnodelist(i).SelectSingleNode("changefreq").InnerText
                    xmlnode.SelectSingleNode("priority").InnerText = xmlnodelist(i).SelectSingleNode("priority").InnerText
                End If

            Next
        Catch ex As Exception

        End Try


        xmldoc = Nothing

    End Sub

    ''' <summary>
    ''' Linear search for the first url entry whose loc text equals fileref exactly. Returns Nothing
    ''' when there is no match.
    ''' </summary>
    Private Function Find(ByVal fileref As String) As XmlNode
        Dim xmlnodelist As XmlNodeList = m_xmld.GetElementsByTagName("url")
        Dim xmlnode As XmlNode

        For Each xmlnode In xmlnodelist
            If xmlnode.SelectSingleNode("loc").InnerText = fileref Then
                Return xmlnode
            End If
        Next
        Return Nothing
    End Function

    Private Sub LoadPages()
        Dim ligne As String

        ' Builds an empty urlset document, then appends the root entry and one entry for each page
        ' found.
        ligne = "<?xml version=""1.0"" encoding=""utf-8"" ?>"

        ligne = ligne + "<urlset xmlns=""http://www.sitemaps.org/schemas/sitemap/0.9"">"

        ligne = ligne + "</urlset>"

        m_xmld = New XmlDocument
        m_xmld.LoadXml(ligne)


        Dim m_lignepage As XmlElement

        m_lignepage = m_xmld.CreateElement("url")
        Dim m_elm As XmlElement

        m_elm = m_xmld.CreateElement("loc")
        ' CDATA keeps characters such as "&" in URLs from being parsed as markup.
        m_elm.InnerXml = "<![CDATA[" + TextWebSite.Text + "]]>"
        m_lignepage.AppendChild(m_elm)

        m_elm = m_xmld.CreateElement("changefreq")
        m_elm.InnerText = "monthly"
        m_lignepage.AppendChild(m_elm)

        m_elm = m_xmld.CreateElement("priority")
        m_elm.InnerText = "0.5"
        m_lignepage.AppendChild(m_elm)

        m_elm = m_xmld.CreateElement("lastmod")
        ' This acts as a floor for the root's lastmod. MountListFiles raises it to the newest page
        ' date.
        m_elm.InnerText = "1900-01-01"

        m_lignepage.AppendChild(m_elm)

        m_xmld.GetElementsByTagName("urlset")(0).AppendChild(m_lignepage)

        Dim DI As DirectoryInfo = New DirectoryInfo(m_path)

        ' The root entry's lastmod element is passed down so that every level of recursion updates
        ' the same node.
        MountListFiles(DI, m_elm)
    End Sub

    Private Sub MountListFiles(ByVal startdir As DirectoryInfo, ByVal nodelastmod As XmlElement)
        If startdir.Exists Then
            Dim a
            a = nodelastmod.InnerText
            ' The running maximum is parsed again from the yyyy-MM-dd text on each call, so the
            ' newest date found in earlier folders carries into subfolders.
            Dim datemax As New Date(CInt(Mid$(a, 1, 4)), CInt(Mid$(a, 6, 2)), CInt(Mid$(a, 9, 2)))
            Dim xmlnodelist As XmlNodeList = m_xmld.GetElementsByTagName("urlset")
            Dim FI As FileInfo
            For Each FI In startdir.GetFiles()
                Select Case FI.Extension.ToLower
                    Case ".htm", ".html", ".asp", ".php"
                        Dim stremp As String
                        stremp = FI.Name.ToLower
                        Select Case stremp
                            ' These three password pages are never added to the sitemap.
                            Case "lmpasswdlg.html", "lmpasswerror.html", "lmpasswpopfail.html"
                            Case Else

                                Dim m_lignepage As XmlElement
                                m_lignepage = m_xmld.CreateElement("url")
                                Dim m_elm As XmlElement

                                ' Makes the path relative to the site folder. With m_path
                                ' "C:\site\" (8 characters), "C:\site\sub\p.html" becomes
                                ' "./sub/p.html".
                                Dim ligne As String = "." & Mid$(FI.FullName, m_path.Length)
                                m_elm = m_xmld.CreateElement("loc")
                                m_elm.InnerXml = "<![CDATA[" + ligne.Replace("\", "/") + "]]>"
                                m_lignepage.AppendChild(m_elm)

                                m_elm = m_xmld.CreateElement("changefreq")
                                m_elm.InnerText = "monthly"
                                m_lignepage.AppendChild(m_elm)

                                m_elm = m_xmld.CreateElement("priority")
                                m_elm.InnerText = "0.5"
                                m_lignepage.AppendChild(m_elm)

                                m_elm = m_xmld.CreateElement("lastmod")
                                m_elm.InnerText = Format$(FI.LastWriteTime.Year, "0000") & "-" & Format$(FI.LastWriteTime.Month, "00") & "-" & Format$(FI.LastWriteTime.Day, "00")
                                m_lignepage.AppendChild(m_elm)

                                ' LastWriteTime includes the time of day but datemax is at
                                ' midnight, so a later file on the same day rewrites the same
                                ' date.
                                If FI.LastWriteTime > datemax Then
                                    nodelastmod.InnerText = m_elm.InnerText
                                    datemax = New Date(FI.LastWriteTime.Year, FI.LastWriteTime.Month, FI.LastWriteTime.Day)
                                End If

                                xmlnodelist(0).AppendChild(m_lignepage)
                        End Select
                End Select
            Next
            Dim asd As DirectoryInfo
            ' Files in a folder are added before its subfolders are walked, depth first.
            For Each asd In startdir.GetDirectories
                Call MountListFiles(asd, nodelastmod)
            Next
        End If
    End Sub

    Private Sub AddInTreeview()
        Dim xmlnodelist As XmlNodeList = m_xmld.GetElementsByTagName("url")
        Dim xmlnode As XmlNode

        For Each xmlnode In xmlnodelist
            Dim titi As New TreeNode(xmlnode.SelectSingleNode("loc").InnerText)
            ' The Tag links the tree node to its XmlNode, so later edits change m_xmld directly.
            titi.Tag = xmlnode
            TreeView1.Nodes.Add(titi)
        Next
    End Sub

    ''' <summary>
    ''' Writes the combo box values into the entry of the previously selected node. It must run
    ''' before m_currenttreenode changes or the document is saved, otherwise the last edit is lost.
    ''' </summary>
    Private Sub UpdateCurrentNode()
        If m_currenttreenode IsNot Nothing Then
            Dim xmlnode As XmlNode = CType(m_currenttreenode.Tag, XmlNode)
            If xmlnode IsNot Nothing Then

                xmlnode.SelectSingleNode("changefreq").InnerText = m_changefreq(ComboboChangeFreq.SelectedIndex)
                xmlnode.SelectSingleNode("priority").InnerText = ComboPriority.SelectedItem
            End If
        End If
    End Sub

    Private Sub SaveSiteMap()
        Dim ligne As String

        ligne = "<?xml version=""1.0"" encoding=""utf-8"" ?>"

        ligne = ligne + "<urlset xmlns=""http://www.sitemaps.org/schemas/sitemap/0.9"">"

        ligne = ligne + "</urlset>"

        Dim m_xmdLoc As XmlDocument
        m_xmdLoc = New XmlDocument
        m_xmdLoc.LoadXml(ligne)

        ' Each entry is copied into a fresh document instead of saving m_xmld, so that loc values
        ' can be made absolute.
        Dim getxml As XmlNodeList = m_xmld.GetElementsByTagName("url")
        Dim xmlnodelist As XmlNodeList = m_xmdLoc.GetElementsByTagName("urlset")

        ' i starts as Nothing, which compares equal to 0 on the first pass, so only the first
        ' entry, the site root, keeps its loc unchanged.
        Dim i
        For Each xmlnode As XmlNode In getxml

            Dim m_lignepage As XmlElement

            m_lignepage = m_xmdLoc.CreateElement("url")
            Dim m_elm As XmlElement


            If i = 0 Then
                m_elm = m_xmdLoc.CreateElement("loc")
                m_elm.InnerXml = "<![CDATA[" + xmlnode.SelectSingleNode("loc").InnerText + "]]>"
                m_lignepage.AppendChild(m_elm)
            Else
                m_elm = m_xmdLoc.CreateElement("loc")
                m_elm.InnerXml = "<![CDATA[" + TextWebSite.Text + Mid$(xmlnode.SelectSingleNode("loc").InnerText, 3) + "]]>"
                m_lignepage.AppendChild(m_elm)
            End If

            m_elm = m_xmdLoc.CreateElement("changefreq")
            m_elm.InnerXml = xmlnode.SelectSingleNode("changefreq").InnerXml
            m_lignepage.AppendChild(m_elm)

            m_elm = m_xmdLoc.CreateElement("priority")
            m_elm.InnerXml = xmlnode.SelectSingleNode("priority").InnerXml
            m_lignepage.AppendChild(m_elm)

            m_elm = m_xmdLoc.CreateElement("lastmod")
            m_elm.InnerXml = xmlnode.SelectSingleNode("lastmod").InnerXml

            m_lignepage.AppendChild(m_elm)
            xmlnodelist(0).AppendChild(m_lignepage)

            i = i + 1
        Next

        Dim file As String = m_path + "sitemap.xml"
        ' Elements created without a namespace under the namespaced urlset are saved with
        ' xmlns="". The file is read back and that attribute is removed from the text.
        m_xmdLoc.Save(file)

        Dim objReader As New StreamReader(file)
        Dim sm As String
        sm = objReader.ReadToEnd
        objReader.Close()
        '<url xmlns="">
        sm = sm.Replace("<url xmlns=""""" & ">", "<url>")
        Dim Writer As New StreamWriter(file, False)
        Writer.Write(sm)
        Writer.Close()
    End Sub


    Private Sub TextWebSite_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextWebSite.Validating
        If TextWebSite.Text = "" Then
            Dim test As MsgBoxResult = MsgBox(m_ResMan.GetString("RES_ERROREMPTY"), MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, m_ResMan.GetString("RES_ERROR"))
            ' Cancel restores the previous text. Retry keeps focus in the box by cancelling
            ' validation.
            If test = MsgBoxResult.Cancel Then
                TextWebSite.Undo()
            Else
                e.Cancel = True
            End If
        Else
            If Not TextWebSite.Text.StartsWith("http") Then
                Dim test As MsgBoxResult = MsgBox(m_ResMan.GetString("RES_BADLINK"), MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, m_ResMan.GetString("RES_ERROR"))
                If test = MsgBoxResult.Cancel Then
                    TextWebSite.Undo()
                Else
                    e.Cancel = True
                End If
            Else
                ' A trailing "/" is added because the relative paths are appended directly to the
                ' base when saving.
                If Mid$(TextWebSite.Text, TextWebSite.Text.Length) <> "/" Then
                    TextWebSite.Text = TextWebSite.Text + "/"
                End If
                ' Entry 0 and tree node 0 are the site root, as LoadPages and AddInTreeview create
                ' them first.
                m_xmld.GetElementsByTagName("url")(0).SelectSingleNode("loc").InnerXml = "<![CDATA[" + TextWebSite.Text + "]]>"
                TreeView1.Nodes.Item(0).Text = TextWebSite.Text
            End If

        End If


    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The previous selection is flushed before the new node replaces it.
        UpdateCurrentNode()
        m_currenttreenode = TreeView1.SelectedNode
        If TreeView1.SelectedNode Is Nothing Then
            PanelItem.Enabled = False
        Else
            PanelItem.Enabled = True
            Dim xmlnode As XmlNode = CType(TreeView1.SelectedNode.Tag, XmlNode)
            Dim i = 0
            Dim stremp = xmlnode.SelectSingleNode("changefreq").InnerText
            ' If the stored changefreq is not in the list, the combo box keeps its earlier
            ' selection.
            For Each s As String In m_changefreq
                If s = stremp Then
                    ComboboChangeFreq.SelectedIndex = i
                    Exit For
                End If
                i = i + 1
            Next
            ComboPriority.SelectedItem = xmlnode.SelectSingleNode("priority").InnerText
            LabelLastMod.Text = xmlnode.SelectSingleNode("lastmod").InnerText
        End If
    End Sub

    Private Sub FormSiteMap_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any route also stores the window state.
        ButCancel_Click(Nothing, Nothing)
    End Sub

    Private Sub ButOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOk.Click
        ' Saving is refused while the address is still the initial value from LabelWebName.
        ' DialogResult None keeps the dialog open.
        If TextWebSite.Text = LabelWebName.Text Then
            MsgBox(m_ResMan.GetString("RES_MUSTCHANGEWEBSITE"), MsgBoxStyle.OkOnly, m_ResMan.GetString("RES_WARNING"))
            TextWebSite.Focus()
            Me.DialogResult = Windows.Forms.DialogResult.None
        Else
            UpdateCurrentNode()
            SaveSiteMap()
            SaveWindowState()
            Me.Close()
        End If
    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        SaveWindowState()
        Me.Close()
    End Sub


    ''' <summary>
    ''' The values are stored under HKCU at the kernel's base key plus "Environnement\FormSiteMap".
    ''' </summary>
    Public Function SaveWindowState()
        If Not m_kernel Is Nothing Then
            If m_loadingReg = False Then
                Dim strKey As String
                Dim regKey As RegistryKey
                m_kernel.GetRegKeyBase(strKey)
                strKey = strKey & "Environnement\FormSiteMap"
                'ouverture de la clé
                regKey = Registry.CurrentUser.OpenSubKey(strKey, True)
                If regKey Is Nothing Then
                    'la clé n'existe pas on la crée
                    regKey = Registry.CurrentUser.CreateSubKey(strKey)
                    If regKey Is Nothing Then
                        Exit Function
                    End If
                End If

                'ecriture des valeurs
                regKey.SetValue("StartPosition", 0)
                regKey.SetValue("WindowState", CType(Me.WindowState, Integer))
                ' Size and position are stored only in the normal state, so maximized or minimized
                ' bounds never overwrite them.
                If Me.WindowState = FormWindowState.Normal Then
                    regKey.SetValue("Width", Me.Width)
                    regKey.SetValue("Height", Me.Height)
                    regKey.SetValue("X", Me.Location.X)
                    regKey.SetValue("Y", Me.Location.Y)
                End If
                regKey.Close()
            End If
        End If
    End Function

    Public Function LoadWindowState()
        If Not m_kernel Is Nothing Then
            m_loadingReg = True
            Dim strKey As String
            Dim regKey As RegistryKey
            m_kernel.GetRegKeyBase(strKey)
            strKey = strKey & "Environnement\FormSiteMap"

            'ouverture de la clé
            regKey = Registry.CurrentUser.OpenSubKey(strKey, True)
            If regKey Is Nothing Then
                ' For a new key, every GetValue below falls back to the form's current values or
                ' CenterParent.
                Me.StartPosition = FormStartPosition.CenterParent
                'la clé n'existe pas on la crée

                regKey = Registry.CurrentUser.CreateSubKey(strKey)
                If regKey Is Nothing Then
                    m_loadingReg = False
                    Exit Function
                End If
            End If

            Me.StartPosition = CType(regKey.GetValue("StartPosition", FormStartPosition.CenterParent), FormStartPosition)
            Me.Width = CType(regKey.GetValue("Width", Me.Width), Integer)
            Me.Height = CType(regKey.GetValue("Height", Me.Height), Integer)
            Me.Location = New Point(CType(regKey.GetValue("X", Me.Location.X), Integer), CType(regKey.GetValue("Y", Me.Location.Y), Integer))
            Me.WindowState = CType(regKey.GetValue("WindowState", FormWindowState.Normal), FormWindowState)
            'Test pour voir si la fenetre apparait dans le bureau
            LMWebCreatorKernelRes11.VBHelpers.ForceOnScreen(Me)
            regKey.Close()
            m_loadingReg = False
        End If

    End Function

End Class
