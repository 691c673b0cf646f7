' Loads the list of colour palette styles shown to the user. On construction it reads
' "Lib\Palettes.lml" next to the executable. It first checks the header, then places the current
' project's own palette (from a `.lmpal` file) at the head of the collection, then appends each
' style from the "Palettes {" block. Each style holds ten mask colours read as "name transparency
' r g b". `IsSameAsKernel` compares all ten against the kernel's current mask colours.
Imports System.IO
Imports LMHypKernelWrp11.ModuleFuncWrp
Imports System.Windows.Forms
Imports System.Text

Public Class ClassPalettes

    Public Class PaletteStyle
        Public m_styleName As String
        Public m_section As String
        ''' <summary>
        ''' Each array has ten slots, indexed 0 to 9, one per mask colour.
        ''' </summary>
        Public colorName(9) As String
        Public r(9) As Byte
        Public g(9) As Byte
        Public b(9) As Byte
        ''' <summary>
        ''' Holds 100 minus the value read from the file.
        ''' </summary>
        Public t(9) As Integer

        ''' <summary>
        ''' Returns False at the first slot where name, red, green, blue or transparency differs
        ''' from the kernel; True only if all ten match.
        ''' </summary>
        Public Function IsSameAsKernel(ByRef kern As LMHypKernelWrp11.CLMKernel) As Boolean
            Dim szname As String = Nothing
            Dim byr As Byte, byg As Byte, byb As Byte
            Dim t As Integer
            For i As Integer = 0 To 9
                kern.GetMaskColorAt(i, byr, byg, byb, t, szname)
                If byr <> Me.r(i) Then Return False
                If byg <> Me.g(i) Then Return False
                If byb <> Me.b(i) Then Return False
                If t <> Me.t(i) Then Return False
                If szname <> Me.colorName(i) Then Return False
            Next
            Return True
        End Function
    End Class

    Private ReadOnly m_apppath As String

    ''' <summary>
    ''' Stays Nothing when the file's header or its "Palettes {" block is missing.
    ''' </summary>
    Public m_paletteStyles As Microsoft.VisualBasic.Collection

    Public Sub New()
        Dim fi As FileInfo = New FileInfo(Application.ExecutablePath)
        m_apppath = fi.Directory.FullName & "\"
        LoadStyles(m_apppath & "Lib\" & "Palettes.lml")
    End Sub

    ''' <summary>
    ''' A read or parse error is caught below, which ends loading; styles already added are kept.
    ''' </summary>
    Private Sub LoadStyles(filename As String)

        Dim sr As StreamReader = New StreamReader(filename, System.Text.Encoding.UTF8)

        Try

            Dim x As Integer
            Dim ln As String
            Dim lbl As Boolean, compil As Boolean, readwrite As Boolean

            ' Header
            ln = sr.ReadLine().Trim
            If ln <> "Description {" Then
                sr.Close()
                Return
            End If

            ln = sr.ReadLine().Trim
            ln = sr.ReadLine().Trim
            ' The third line must mention "Palettes", otherwise the file is ignored.
            If InStr(ln, "Palettes") <= 0 Then
                sr.Close()
                Return
            End If

            lbl = True
            compil = False
            ln = sr.ReadLine().Trim
            If InStr(ln, "Read_Write") <> 0 Then readwrite = False
            If InStr(ln, "Removable") <> 0 Then lbl = True

            While Not sr.EndOfStream
                ln = sr.ReadLine().Trim
                If ln = "Palettes {" Then
                    Exit While
                End If
            End While

            If sr.EndOfStream Then
                sr.Close()
                Return
            End If

            ' The collection is created before the project palette is loaded, so that palette
            ' always comes first.
            Me.m_paletteStyles = New Collection()
            LoadProjectPaletteStyle()
            While Not sr.EndOfStream
                Dim pal As New PaletteStyle
                ln = sr.ReadLine().Trim
                If ln = "}" Then Exit While

                pal.m_styleName = ln
                If pal.m_styleName = "NULL" Then pal.m_styleName = ""

                ln = sr.ReadLine().Trim
                If ln = "}" Then Exit While

                ' "NULL" stands for an empty value, both for the style name and for the section.
                If ln = "NULL" Then ln = ""
                pal.m_section = ln

                ln = sr.ReadLine().Trim ' MASKCOLOR {
                If ln <> "MASKCOLOR {" Then Exit While

                For x = 0 To 9
                    ln = sr.ReadLine.Trim ' maskcolor
                    Dim components As String() = ln.Split(" "c)
                    If components.Length = 5 Then
                        pal.colorName(x) = components(0)
                        ' For the line "Red 20 255 0 0" this stores name "Red", transparency 80
                        ' and RGB 255,0,0.
                        pal.t(x) = 100 - CInt(components(1))
                        pal.r(x) = CByte(components(2))
                        pal.g(x) = CByte(components(3))
                        pal.b(x) = CByte(components(4))
                    Else
                        ' A colour line without exactly five space-separated parts stops all
                        ' loading; the style being read is not added.
                        GoTo EXT_BOUCLE1
                    End If
                Next

                ln = sr.ReadLine.Trim
                If ln <> "}" Then Exit While

                Try
                    ' The line after the MASKCOLOR block's closing brace is consumed here; if it
                    ' is "}" the loop ends before this style is added.
                    ln = sr.ReadLine().Trim
                    If ln = "}" Then Exit While
                Catch ex As Exception
                    Exit While
                End Try

                Me.m_paletteStyles.Add(pal)
            End While

EXT_BOUCLE1:

        Catch ex As Exception

        End Try
        sr.Close()
    End Sub

    Private Sub LoadProjectPaletteStyle()
        ' Needs an open form document and a loaded project; otherwise no project palette is added.
        If KernelCtx.FormApp Is Nothing OrElse KernelCtx.FormApp.FormDocument Is Nothing Then Return
        Dim formDoc As FormDocument = KernelCtx.FormApp.FormDocument
        If formDoc.Context.Project Is Nothing Then Return
        Dim pf As String = formDoc.Context.Project.LMLDescription
        Dim pp As String = String.Concat(Me.m_apppath, "lib\", formDoc.Context.Project.LMLFilename)
        If pp.ToUpper.EndsWith(".LML") Then
            ' Removes the ".lml" extension to get the project's folder; for example, "Site.lml"
            ' gives "lib\Site".
            pp = Mid(pp, 1, pp.Length - 4)
            Dim f As DirectoryInfo = New DirectoryInfo(pp)
            If (f.Exists) Then
                Dim fi As FileInfo() = f.GetFiles("*.lmpal")
                ' Only the first `.lmpal` file returned is read.
                If fi.Length = 0 Then Return
                Using sr As StreamReader = New StreamReader(fi(0).FullName, System.Text.Encoding.UTF8)
                    Dim ln As String
                    Dim pal As New PaletteStyle
                    pal.m_styleName = pf
                    pal.m_section = ""

                    ln = sr.ReadLine.Trim ' MASKCOLOR {
                    If ln <> "MASKCOLOR {" Then Return

                    For x As Integer = 0 To 9
                        ln = sr.ReadLine.Trim ' maskcolor
                        Dim components As String() = ln.Split(" "c)
                        If components.Length = 5 Then
                            pal.colorName(x) = components(0)
                            pal.t(x) = 100 - CInt(components(1))
                            pal.r(x) = CByte(components(2))
                            pal.g(x) = CByte(components(3))
                            pal.b(x) = CByte(components(4))
                        Else
                            ' Any malformed colour line discards the whole project palette.
                            Return
                        End If
                    Next

                    sr.Close()
                    Me.m_paletteStyles.Add(pal)
                End Using
            End If
        End If
    End Sub

End Class
