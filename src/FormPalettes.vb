' Edits the open document's mask-color palette in a PropertyGrid through a CPalette wrapper and
' remembers the form's window placement in the current user's registry. The first activation calls
' RefreshColors, which rebuilds the grid from the current document's kernel. Selecting a grid row
' stores that color's index in m_selectedColor, and CheckControlContext uses that index to allow
' deletion only from index 10 upward. The add and delete handlers push a palette undo step, change
' the kernel and call RefreshColors. Window placement is read in the constructor and written when
' OK is clicked.
Option Strict Off
Option Explicit On 
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorKernelRes11.LMWebCreatorKernelTypes
Public Class FormPalettes
    Inherits System.Windows.Forms.Form
#Region "Déclarations locales"
    ''' <summary>
    ''' True while LoadWindowState applies saved values. SaveWindowState writes nothing while it is
    ''' set.
    ''' </summary>
    Private m_loadingReg As Boolean = False
    Dim fitmp As System.IO.FileInfo = New System.IO.FileInfo(System.Windows.Forms.Application.ExecutablePath)
    ' Reference du fichier de resources pour avoir les methodes de Loc
    Public m_ResMan As System.Resources.ResourceManager = New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    Dim m_blnInitDone As Boolean = False
    ''' <summary>
    ''' -1 means no color row is selected. Indexes below 10 are never deletable here.
    ''' </summary>
    Private m_selectedColor As Integer = -1
#End Region
    'Initialization method for property-grid initialization (no designer in this case)
    Public Function InitPropGridPalette()
        'Destroy the control if already done
        If Not Me.m_progridpalette Is Nothing Then
            ' The old grid is hidden, detached from the panel and disposed before it is replaced,
            ' so the panel holds one grid at a time. Reassigning the WithEvents field also unhooks
            ' the old grid's handler.
            Me.m_progridpalette.SuspendLayout()
            Me.m_progridpalette.Visible = False
            Me.PanelPropGridPalette.Controls.Remove(m_progridpalette)
            Me.m_progridpalette.Dispose()
            Me.m_progridpalette = Nothing
        End If
        'Initialize the property-grid control
        Me.m_progridpalette = New Windows.Forms.PropertyGrid
        Me.m_progridpalette.HelpVisible = False
        ' NoSort shows properties in the order the selected object supplies them, with the help
        ' pane and toolbar hidden.
        Me.m_progridpalette.PropertySort = Windows.Forms.PropertySort.NoSort
        Me.m_progridpalette.ToolbarVisible = False
        Me.PanelPropGridPalette.Controls.Add(Me.m_progridpalette)
        Me.m_progridpalette.Dock = DockStyle.Fill
        Me.m_progridpalette.Enabled = True
    End Function
    <CLSCompliant(False)> _
    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel, ByRef ftoolobectjs As FormListElements)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Builds the grid at construction so m_progridpalette is never Nothing afterwards.
        Call InitPropGridPalette()

        ' This kernel only supplies the registry base for window placement. RefreshColors and the
        ' buttons use the current document's kernel instead.
        m_kernel = kern
        LoadWindowState()
        LMInitControls(Me.Controls, m_kernel)
    End Sub
    Public WithEvents m_progridpalette As System.Windows.Forms.PropertyGrid
    Dim m_kernel As LMHypKernelWrp11.CLMKernel
    Private WithEvents m_netcomclass As CPalette
    Private paletteStyles As Collection

    ''' <summary>
    ''' Colors load only on the first activation. After that, the add and delete handlers or outside
    ''' calls refresh them.
    ''' </summary>
    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        If (Not m_blnInitDone) Then
            m_blnInitDone = True
            RefreshColors()
        End If
    End Sub
    Public Sub RefreshColors()
        If Not KernelCtx.FormApp Is Nothing Then
            If Not KernelCtx.FormApp.FormDocument Is Nothing Then
                Dim kern As LMHypKernelWrp11.CLMKernel
                kern = KernelCtx.FormApp.FormDocument.m_kernel
                If (Not kern Is Nothing) Then
                    ' An empty palette leaves the existing grid untouched.
                    If (kern.GetNMaskColor() = 0) Then
                        Exit Sub
                    End If
                    ' A fresh grid and CPalette are built on every refresh, so earlier grid state
                    ' does not carry over.
                    Call InitPropGridPalette()
                    m_netcomclass = New CPalette(kern, m_progridpalette)
                    m_progridpalette.SelectedObject = m_netcomclass
                    m_progridpalette.Refresh()

                    Call CheckControlContext()
                End If
            End If
        End If

    End Sub
    Public Sub CheckControlContext()
        If Not KernelCtx.FormApp Is Nothing Then
            If Not KernelCtx.FormApp.FormDocument Is Nothing Then
                Dim kern As LMHypKernelWrp11.CLMKernel
                kern = KernelCtx.FormApp.FormDocument.m_kernel
                Me.butAddColor.Enabled = True
                ' Deletion needs a selected index of 10 or more, so the default -1 keeps the
                ' button disabled.
                Me.butDelColor.Enabled = (m_selectedColor >= 10)
            Else
                Me.butAddColor.Enabled = False
                Me.butDelColor.Enabled = False
            End If
        Else
            Me.butAddColor.Enabled = False
            Me.butDelColor.Enabled = False
        End If
    End Sub


    Private Sub butAddColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddColor.Click
        If KernelCtx.FormApp Is Nothing Then
            Exit Sub
        End If
        Dim appl As FormApp
        appl = KernelCtx.FormApp
        Dim doc As FormDocument
        doc = appl.FormDocument
        If doc Is Nothing Then
            Exit Sub
        End If
        Dim kern As LMHypKernelWrp11.CLMKernel
        kern = doc.m_kernel
        ' add a new color to palette
        Dim nb As Integer
        ' Picks the first unused name of the form "<RES_CUSTOM_COLOR> n", starting with n = 1.
        nb = 1
        Dim stemp As String
        Dim ifound As Boolean
' Each pass scans entries from index 10 to the last one, comparing names case-insensitively. If
' names 1 and 2 already exist, the first two passes find a match and the third settles on 3. Names
' below index 10 are never compared.
Repeatcol:
        ifound = False
        stemp = Me.m_ResMan.GetString("RES_CUSTOM_COLOR") & " " & CStr(nb)
        Dim i As Integer
        For i = 10 To kern.GetNMaskColor() - 1
            Dim mr, mg, mb, malpha As Byte
            Dim lcolor As Integer
            Dim sname As String
            kern.GetMaskColorAt(i, mr, mg, mb, lcolor, sname)
            If sname.ToUpper() = stemp.ToUpper() Then
                ifound = True
            End If
        Next
        If ifound Then
            nb = nb + 1
            GoTo Repeatcol
        End If
        ' The undo snapshot is taken before the change so the addition can be undone. The new
        ' color gets all four numeric arguments set to zero and the chosen name.
        kern.PushUndoPalette(False)
        kern.AddMaskColor(0, 0, 0, 0, stemp)
        RefreshColors()

    End Sub

    Private Sub butDelColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelColor.Click
        ' Repeats the index-10 rule even when the button is enabled, so lower indexes are never
        ' removed.
        If Me.m_selectedColor < 10 Then
            Exit Sub
        End If
        If KernelCtx.FormApp Is Nothing Then
            Exit Sub
        End If
        Dim appl As FormApp
        appl = KernelCtx.FormApp
        Dim doc As FormDocument
        doc = appl.FormDocument
        If doc Is Nothing Then
            Exit Sub
        End If
        Dim kern As LMHypKernelWrp11.CLMKernel
        kern = doc.m_kernel
        ' Undo is pushed first, then the color is removed, the kernel's objects are regenerated
        ' and the grid is rebuilt.
        kern.PushUndoPalette(False)
        kern.RemoveMaskColor(Me.m_selectedColor)
        kern.RegenerateObjects()
        RefreshColors()
    End Sub

    ''' <summary>
    ''' A CPaletteColor row sets m_selectedColor to its ColorIndex. Any other row, such as a
    ''' category heading, sets it to -1. Both cases then recheck the buttons.
    ''' </summary>
    Private Sub m_progridpalette_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles m_progridpalette.SelectedGridItemChanged
        If (e.NewSelection Is Nothing) Then
            Me.m_selectedColor = -1
            Exit Sub
        End If
        If (TypeOf (e.NewSelection.Value) Is CPaletteColor) Then
            Dim polycol As CPaletteColor = CType(e.NewSelection.Value, CPaletteColor)
            Me.m_selectedColor = polycol.ColorIndex
            Me.CheckControlContext()
            Exit Sub
        End If
        Me.m_selectedColor = -1
        Me.CheckControlContext()
    End Sub

    ' Sauvegarde position du form dans la base de registres
    Public Function SaveWindowState()
        ' No kernel means no registry base, so nothing is saved.
        If m_kernel Is Nothing Then
            Exit Function
        End If
        If (m_loadingReg) Then ' if registers are being read , don't write anything
            Exit Function
        End If
        Dim strKeyBase As String
        ' The key is the kernel's base string plus "Environnement\Palette" under
        ' HKEY_CURRENT_USER. The key is created if it is missing.
        m_kernel.GetRegKeyBase(strKeyBase)
        strKeyBase = strKeyBase & "Environnement\Palette"
        Dim mKey As Microsoft.Win32.RegistryKey
        mKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strKeyBase, True)
        'If section does not exist create it !
        If mKey Is Nothing Then
            mKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strKeyBase)
            If mKey Is Nothing Then Exit Function
        End If
        ' StartPosition is always stored as Manual so the next load honours the saved X and Y.
        mKey.SetValue("StartPosition", CInt(System.Windows.Forms.FormStartPosition.Manual))
        mKey.SetValue("WindowState", CInt(Me.WindowState))
        ' Size and location are saved only in the Normal state, so closing while maximized keeps
        ' the last normal bounds.
        If (Me.WindowState = System.Windows.Forms.FormWindowState.Normal) Then
            mKey.SetValue("Width", Me.Width)
            mKey.SetValue("Height", Me.Height)
            mKey.SetValue("X", Me.Location.X)
            mKey.SetValue("Y", Me.Location.Y)
        End If
        mKey.Close()
    End Function
    ' Relecture pos form dans la base de reg
    Public Function LoadWindowState()
        If m_kernel Is Nothing Then
            Exit Function
        End If
        ' Setting the flag first makes SaveWindowState do nothing while the saved values are being
        ' applied.
        m_loadingReg = True
        Dim strKeyBase As String
        m_kernel.GetRegKeyBase(strKeyBase)
        strKeyBase = strKeyBase & "Environnement\Palette"
        Dim mKey As Microsoft.Win32.RegistryKey
        mKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strKeyBase, True)
        'If section does not exist create it !
        If mKey Is Nothing Then
            ' On first use the form centres on its parent and the key is created empty. The flag
            ' is cleared on every exit path.
            StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            mKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strKeyBase)
            If mKey Is Nothing Then
                m_loadingReg = False
                Exit Function
            End If
        End If
        ' Each GetValue falls back to the form's current value when an entry is missing. Option
        ' Strict Off lets the returned Objects convert implicitly.
        Me.StartPosition = mKey.GetValue("StartPosition", System.Windows.Forms.FormStartPosition.CenterParent)
        Me.Width = mKey.GetValue("Width", Me.Width)
        Me.Height = mKey.GetValue("Height", Me.Height)
        Me.Location = New System.Drawing.Point(mKey.GetValue("X", Me.Location.X), mKey.GetValue("Y", Me.Location.Y))
        Me.WindowState = mKey.GetValue("WindowState", Me.WindowState)
        mKey.Close()
        Call VBHelpers.ForceOnScreen(Me) ' check if form is visible at least with half width
        m_loadingReg = False
    End Function

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        ' Placement is stored before the form closes.
        Call Me.SaveWindowState()
        Close()
    End Sub

End Class
