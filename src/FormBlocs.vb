' Shows a block-library panel (UserBlocs1) and connects it to the application's open document
' through KernelCtx.FormApp. Init passes the panel the application's libraries, and the current
' document and its project folder when one is open. CheckControlContext turns the custom add and
' delete buttons on or off depending on whether a document exists. DoDropInDocument takes an
' object dropped at screen coordinates and pastes repository content into the document's play
' panel at that point, then reloads the element tree.
Option Strict Off
Option Explicit On 
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorKernelRes11.LMWebCreatorKernelTypes
Imports System.Runtime.InteropServices.Marshal

Public Class FormBlocs

    Inherits System.Windows.Forms.Form
#Region "Déclarations locales"
    ''' <summary>
    ''' Set on the first activation and never cleared.
    ''' </summary>
    Dim m_blnInitDone As Boolean = False
    Public lang As String
    Public slang As String
    Public formvisible As Boolean = True
    ' Reference du fichier de resources pour avoir les methodes de Loc
    Public m_ResMan As System.Resources.ResourceManager
#End Region

    Public Sub New()
        MyBase.New()
        ' Localized strings come from the "QuaroTor.strings" resource embedded in this form's own
        ' assembly.
        m_ResMan = New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so the designer's controls exist, and uses
        ' KernelCtx.BidonKernel rather than a document's kernel.
        LMInitControls(Me.Controls, KernelCtx.BidonKernel)
    End Sub


    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        If (Not m_blnInitDone) Then
            m_blnInitDone = True
        End If
    End Sub


    ''' <summary>
    ''' Does nothing without an application. With no document, the panel gets only the libraries and
    ''' an empty folder. Otherwise it gets the project file's directory with a trailing backslash,
    ''' so D:\Sites\a.prj gives "D:\Sites\".
    ''' </summary>
    Public Sub Init()
        If (Not KernelCtx.FormApp Is Nothing) Then
            If (KernelCtx.FormApp.FormDocument Is Nothing) Then
                UserBlocs1.Init(KernelCtx.FormApp.m_libraries, Nothing, "")
            Else
                Dim FormDoc As FormDocument
                FormDoc = KernelCtx.FormApp.FormDocument
                Dim fi As New System.IO.FileInfo(FormDoc.Context.Project.Filename)
                UserBlocs1.Init(KernelCtx.FormApp.m_libraries, FormDoc, fi.DirectoryName & "\")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both custom buttons are enabled only when an application and a document both exist.
    ''' </summary>
    Public Sub CheckControlContext()
        If Not KernelCtx.FormApp Is Nothing Then
            If Not KernelCtx.FormApp.FormDocument Is Nothing Then
                Dim kern As LMHypKernelWrp11.CLMKernel
                kern = KernelCtx.FormApp.FormDocument.m_kernel
                UserBlocs1.ButAddCustom.Enabled = True
                UserBlocs1.ButDelCustom.Enabled = True
            Else
                UserBlocs1.ButAddCustom.Enabled = False
                UserBlocs1.ButDelCustom.Enabled = False
            End If
        Else
            UserBlocs1.ButAddCustom.Enabled = False
            UserBlocs1.ButDelCustom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the OK result before closing so a ShowDialog caller receives it.
    ''' </summary>
    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub ElemSelectionChanged()
        UserBlocs1.ElemSelectionChanged()
    End Sub

    ''' <summary>
    ''' x and y arrive in screen coordinates. The call returns quietly when no application or
    ''' document is open.
    ''' </summary>
    Public Sub DoDropInDocument(ByRef obj As Object, ByVal x As Integer, ByVal y As Integer)
        If (KernelCtx.FormApp Is Nothing) Then
            Exit Sub
        End If
        If (KernelCtx.FormApp.FormDocument Is Nothing) Then
            Exit Sub
        End If
        Dim doc As FormDocument
        doc = KernelCtx.FormApp.FormDocument
        Dim kernel As LMHypKernelWrp11.CLMKernel
        kernel = doc.m_kernel
        ' Escape goes to the kernel and the document's drag size and floating fields are zeroed
        ' before anything is pasted.
        kernel.KeyPress(System.Windows.Forms.Keys.Escape)
        doc.m_dragwi = 0
        doc.m_draghi = 0
        doc.m_dragfloating = 0

        Dim pt As System.Drawing.Point
        pt = New System.Drawing.Point(x, y)
        ' Converts to play-panel client coordinates, so a panel at screen (100,50) with a drop at
        ' (300,200) pastes at (200,150).
        pt = doc.panelPlay.PointToClient(pt)
        x = pt.X
        y = pt.Y
        If (TypeOf (obj) Is String) Then
            Dim sclip As String
            ' Its from  Repository 
            sclip = CStr(obj)
            ' Only strings that contain "REPOSITORY:" anywhere are pasted. Any other string or
            ' object is ignored.
            If InStr(sclip, "REPOSITORY:") <> 0 Then
                kernel.PasteFromRepository(False, x, y, sclip)
                doc.panelPlay.Focus()
                ' Reloads the element tree so the pasted elements appear in it.
                KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
            End If
        End If
    End Sub

End Class
