' Estimates how long the current HTML page and the files it uses take to download at 2 Mb/s. The
' constructor asks the kernel for the current page name and passes it to SizeTree. SizeTree has
' ClassProcessWebFiles build a file list, adds one ListView row per file and returns the total
' byte count shown in the labels. Escape or Enter hides the form instead of closing it.
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11

Public Class FormDownloadTime
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Friend WithEvents m_cpwf As ClassProcessWebFiles
    Dim fitmp As New System.IO.FileInfo(Application.ExecutablePath)

    Public m_ResMan As New System.Resources.ResourceManager("QuaroTor.strings", GetType(FormDownloadTime).Assembly)

    Public Sub New(ByVal kern As LMHypKernelWrp11.CLMKernel)
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        m_kernel = kern
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        m_cpwf = New ClassProcessWebFiles(m_kernel)

        If CoreCtx.IsMobile Then
            Dim fimobile As New System.IO.FileInfo(Application.ExecutablePath)
            Me.Icon = New System.Drawing.Icon(fimobile.Directory.FullName & "\mobile.ico")
        End If

        LMInitControls(Me.Controls, m_kernel)

        Dim lastpage As String
        m_kernel.GetCurrentHTMLName(lastpage)
        ' SizeTree fills ListView1 while it sums, so it has to run after InitializeComponent.
        Dim txtfileSize As Long = SizeTree(lastpage)

        ' Kb
        Me.lblPageSize.Text = CInt(Math.Floor((txtfileSize / 1024) + 0.5)) & " " & m_ResMan.GetString("RES_KB")
        ' 2 Mb/s
        Dim SpeedValue As Long = 2 * 1024 * 1024 \ 8
        'secondes
        Dim internetSpeed As Single = txtfileSize / SpeedValue
        ' 2 Mb/s is 262144 bytes per second, so a 524288-byte total shows 2.000 seconds. The comma
        ' is replaced so the decimal separator is a dot even on cultures that format with commas.
        Me.lblHighSpeed.Text = Replace(Format(internetSpeed, "0.000"), ",", ".") & " " & m_ResMan.GetString("RES_SECS")
    End Sub

    Private Sub ButClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButClose.Click
        Me.Hide()
    End Sub

    Private Function FormatTime(ByVal nbSecs As Long) As String
        Dim hours As Long
        Dim minutes As Long
        Dim seconds As Long
        DistributeSeconds(nbSecs, hours, minutes, seconds)
        Return hours & " " & m_ResMan.GetString("RES_HOURS") & " " & minutes & " " & m_ResMan.GetString("RES_MINUTES") & " " & seconds & " " & m_ResMan.GetString("RES_SECONDS")
    End Function

    ''' <summary>
    ''' Integer division rounds down. For example, 3725 s gives 1 hour, 2 minutes and 5
    ''' seconds.
    ''' </summary>
    Private Sub DistributeSeconds(ByVal nbSeconds As Integer, ByRef hours As Integer, ByRef minutes As Integer, ByRef seconds As Integer)

        hours = nbSeconds \ 3600
        minutes = (nbSeconds - hours * 3600) \ 60
        seconds = CInt(nbSeconds - (hours * 3600 + minutes * 60))

        If hours < 0 Then hours = 0
        If minutes < 0 Then minutes = 0
        If seconds < 0 Then seconds = 0

        ' Negative parts become 0, minutes and seconds are capped at 59, and more than 59 hours
        ' yields -1 for hours.
        If hours > 59 Then hours = -1
        If minutes > 59 Then minutes = 59
        If seconds > 59 Then seconds = 59
    End Sub

    Public Function SizeTree(ByVal webpage As String) As Long

        ' The list is built in order: files from the page itself, then what AddXMLFromBlogFile
        ' adds, then every .js, .css and .xml file in the web folder.
        m_cpwf.MountListUseFilesFromFile(webpage)
        Dim WebFolder As New System.IO.DirectoryInfo(m_kernel.WebPath)
        m_cpwf.AddXMLFromBlogFile(WebFolder)
        m_cpwf.MountListUseFilesByExtention(WebFolder, ".js")
        m_cpwf.MountListUseFilesByExtention(WebFolder, ".css")
        m_cpwf.MountListUseFilesByExtention(WebFolder, ".xml")
    
        Dim Res As Long = 0
        Dim curstr As String
        For Each curstr In m_cpwf.m_cfiles
            ' .blog entries count neither toward the total nor in the list.
            If curstr.EndsWith(".blog") = False Then
                ' Entries are resolved against WebPath. Rows are appended without clearing
                ' ListView1, so a second call would add duplicate rows.
                Dim file As String = PathUtilities.FileToAbsolutePath(m_kernel.WebPath, curstr)
                Dim fi As New System.IO.FileInfo(file)
                Res = Res + fi.Length
                Dim item As ListViewItem = Me.ListView1.Items.Add(fi.Name)
                ' Sizes are rounded to the nearest KB, so 1536 bytes shows as 2.
                item.SubItems.Add(CInt(Math.Floor((fi.Length / 1024) + 0.5)) & " " & m_ResMan.GetString("RES_KB"))

                ' 2 Mb/s
                Dim SpeedValue As Long = 2 * 1024 * 1024 \ 8
                'secondes
                Dim internetSpeed As Single = fi.Length / SpeedValue
                item.SubItems.Add(Replace(Format(internetSpeed, "0.000"), ",", ".") & " " & m_ResMan.GetString("RES_SECS"))
            End If
        Next

        Return Res
    End Function

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = Keys.Escape) Then
            ' Both keys go to the close handler and return True, so the base class does not
            ' process them further.
            ButClose_Click(Nothing, Nothing)
            Return True
        End If

        If (keyData = Keys.Enter) Then
            ButClose_Click(Nothing, Nothing)
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
End Class
