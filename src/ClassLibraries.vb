' Loads the .lml library catalogues from the Lib folder beside the executable into per-kind
' collections, and places a chosen library item onto the current page through the editor kernel.
' The constructor scans the folder and hands each file to LoadFile. LoadFile parses a header,
' creates one LML category per kind listed there, fills the shared header fields through FillLib,
' then dispatches each section to the matching Load*Lib reader; images also go through
' LoadSrcMask. All readers share one StreamReader and advance it line by line, so each must
' consume exactly its own lines. AddElemToPage later takes one loaded entry, copies its files into
' the project and creates the matching kernel object.
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11
Imports System

Public Class ClassLibraries

    ''' <summary>
    ''' Folder of the running executable with a trailing backslash; relative paths read from library
    ''' files are resolved against it.
    ''' </summary>
    Private ReadOnly m_apppath As String

    ''' <summary>
    ''' Holds one LML per loaded library file that listed Anims on its kind line, and the four lists
    ''' below follow the same rule for their kind. Files are added in the order Directory.GetFiles
    ''' returns them.
    ''' </summary>
    Public ListLibAnim As New Collection
    Public ListLibFlash As New Collection
    Public ListLibImage As New Collection
    Public ListLibSound As New Collection
    Public ListLibBloc As New Collection

    ''' <summary>
    ''' Common part of every library entry. The loaders copy type and subtype from the owning LML,
    ''' so AddElemToPage can choose its case from type alone.
    ''' </summary>
    Public Class LLib
        Public type As String
        Public subtype As String
        Public Description As String
    End Class

    Public Class LibAnim : Inherits LLib
        Public Thumbnail As String
        Public Filename As String
    End Class

    Public Class LibFlash : Inherits LLib
        Public Filename As String
    End Class

    Public Class LibImage : Inherits LLib
        Public Thumbnail As String
        ''' <summary>
        ''' Created up front so LoadSrcMask can fill it in place.
        ''' </summary>
        Public Mask As New SrcMask
    End Class

    Public Class LibSound : Inherits LLib
        Public Filename As String
    End Class

    Public Class LibBloc : Inherits LLib
        Public Directory As String
    End Class

    ''' <summary>
    ''' Source picture of an image entry with its optional alpha masks. Masks holds Mask objects,
    ''' indexed from 1 as Collection requires.
    ''' </summary>
    Public Class SrcMask
        Public Filename As String
        Public Masks As New Collection
    End Class

    Public Class Mask
        Public Filename As String
        Public Color As String
    End Class


    ''' <summary>
    ''' One category read from an .lml file: header values shared by its entries, plus ListObjects
    ''' holding entries of a single kind. A file listing several kinds yields several LML objects
    ''' with the same name and Filename.
    ''' </summary>
    Public Class LML
        Public name As String
        Public type As String
        Public subtype As String
        Public read_only As Boolean
        Public removable As Boolean
        Public Filename As String
        Public Thumbnail As String

        Public ListObjects As New Collection
    End Class

    ''' <summary>
    ''' Files whose name ends in default.lml, compared case-insensitively, are skipped. Any
    ''' exception here, such as a missing Lib folder, is swallowed, and the lists keep whatever was
    ''' loaded before it.
    ''' </summary>
    Public Sub New()
        Dim fic As String : Dim file As System.IO.FileInfo = New System.IO.FileInfo(Application.ExecutablePath) : m_apppath = file.Directory.FullName & "\"
        Try
            For Each fic In System.IO.Directory.GetFiles(m_apppath & "Lib\", "*.lml")
                If fic.ToLower.EndsWith("default.lml") Then
                Else : LoadFile(fic)
                End If
            Next
        Catch : End Try
    End Sub
    ''' <summary>
    ''' Expects a five-line header: "Description {", the category name, a line naming the kinds
    ''' (Anims, Flashs, Images, Sounds, Blocs, plus Tiles for images), a flags line and a thumbnail
    ''' path. A file with any other first line is closed and ignored. Categories reach the public
    ''' lists only after the whole file is read, so an exception that reaches the outer Catch, such
    ''' as ReadLine returning Nothing inside the header, drops every category of that file.
    ''' </summary>
    Private Sub LoadFile(libfilename As String)
        Dim catname, tmp As String : Dim LibAnims As LML = Nothing : Dim LibFlashs As LML = Nothing
        Dim LibImages As LML = Nothing : Dim LibSounds As LML = Nothing : Dim LibBlocs As LML = Nothing
        Dim sstype As String = Nothing
        Dim ficIn As New System.IO.StreamReader(libfilename, System.Text.Encoding.UTF8)
        Try
            If ficIn.ReadLine().Trim() <> "Description {" Then
                ficIn.Close() : Exit Sub
            End If
            catname = ficIn.ReadLine().Trim() : tmp = ficIn.ReadLine().Trim()
            ' Kinds are found by substring, so a kind line of "Anims Images" yields two
            ' categories. Each If is single-line, so the assignment after the colon runs only when
            ' the kind is present; otherwise the variable stays Nothing and FillLib and the final
            ' Add skip it.
            If InStr(tmp, "Anims") > 0 Then LibAnims = New LML : LibAnims.type = "Anim"
            If InStr(tmp, "Flashs") > 0 Then LibFlashs = New LML : LibFlashs.type = "Flash"
            ' Tiles is checked only when Images is listed. Otherwise sstype stays Nothing, and
            ' that becomes the subtype of plain image categories.
            If InStr(tmp, "Images") > 0 Then LibImages = New LML : If InStr(tmp, "Tiles") Then sstype = "Tiles"
            If InStr(tmp, "Images") > 0 Then LibImages.type = "Image" : LibImages.subtype = sstype
            If InStr(tmp, "Sounds") > 0 Then LibSounds = New LML : LibSounds.type = "Sound"
            If InStr(tmp, "Blocs") > 0 Then LibBlocs = New LML : LibBlocs.type = "Bloc"

            ' Defaults are read-only and not removable. The flags line switches them by substring,
            ' with InStr's non-zero position taken as True. Example: "Read_Write Removable" gives
            ' read_only False and removable True.
            Dim read_only As Object = True : Dim removable As Object = False
            tmp = ficIn.ReadLine().Trim()
            If InStr(tmp, "Read_Write") Then read_only = False
            If InStr(tmp, "Removable") Then removable = True

            ' When this line is "}", the Description block's closing brace has already been
            ' consumed here; otherwise the brace is read by the keyword loop below and ignored.
            Dim thumbnail As String = ficIn.ReadLine().Trim()
            If thumbnail = "}" Then thumbnail = "NULL" 'An old lml was not recorded properly (missing thumbnail field)
            thumbnail = PathUtilities.FileToAbsolutePath(m_apppath, thumbnail)

            ' Values are passed as Object and assigned late-bound inside FillLib; only the
            ' categories created above receive them.
            FillLib(LibAnims, catname, read_only, removable, libfilename, thumbnail) : FillLib(LibFlashs, catname, read_only, removable, libfilename, thumbnail)
            FillLib(LibImages, catname, read_only, removable, libfilename, thumbnail) : FillLib(LibSounds, catname, read_only, removable, libfilename, thumbnail)
            FillLib(LibBlocs, catname, read_only, removable, libfilename, thumbnail)

            Dim keyword As String
            ' Lines that match no section keyword are skipped. A section whose kind was missing
            ' from the kind line hands Nothing to its loader. That loader's Catch ends it at the
            ' first member access, and the section's remaining lines are then scanned here as
            ' keywords.
            Do Until ficIn.EndOfStream()
                keyword = ficIn.ReadLine().Trim()
                If keyword = "Anims {" Then
                    LoadAnimLib(LibAnims, ficIn)
                ElseIf keyword = "Flashs {" Then
                    LoadFlashLib(LibFlashs, ficIn)
                ElseIf keyword = "Images {" Then
                    LoadImageLib(LibImages, ficIn)
                ElseIf keyword = "Sounds {" Then
                    LoadSoundLib(LibSounds, ficIn)
                ElseIf keyword = "Blocs {" Then
                    LoadBlocLib(LibBlocs, ficIn)
                End If
            Loop
            If LibAnims IsNot Nothing Then ListLibAnim.Add(LibAnims)
            If LibFlashs IsNot Nothing Then ListLibFlash.Add(LibFlashs)
            If LibImages IsNot Nothing Then ListLibImage.Add(LibImages)
            If LibSounds IsNot Nothing Then ListLibSound.Add(LibSounds)
            If LibBlocs IsNot Nothing Then ListLibBloc.Add(LibBlocs)
        Catch ex As Exception
        End Try
        ficIn.Close()
    End Sub
    ''' <summary>
    ''' Uses late binding on cat, so any object with these member names is accepted, and a Nothing
    ''' category is left untouched. ListObjects is replaced with a fresh Collection.
    ''' </summary>
    Private Sub FillLib(ByRef cat As Object, catname As Object, read_only As Object, removable As Object, libfilename As Object, thumbnail As Object)
        If cat IsNot Nothing Then
            cat.name = catname : cat.read_only = read_only : cat.removable = removable : cat.Filename = libfilename : cat.ListObjects = New Collection
            cat.Thumbnail = thumbnail
        End If
    End Sub
    ''' <summary>
    ''' Reads entries of four lines each: description, thumbnail, file path, then a line that is
    ''' either "}" to close the section or any other text, which is discarded before the next entry.
    ''' "NULL" in the description or thumbnail becomes an empty string. A "}" met in place of the
    ''' description or thumbnail ends the section without adding the partial entry.
    ''' </summary>
    Private Sub LoadAnimLib(ByRef cat As LML, ficIn As System.IO.StreamReader)
        Try
            Do
                Dim anim As New LibAnim : anim.type = cat.type : anim.subtype = cat.subtype : Dim tmp As String = ficIn.ReadLine().Trim()
                If tmp = "}" Then Exit Do
                anim.Description = tmp : If anim.Description = "NULL" Then anim.Description = ""
                tmp = ficIn.ReadLine().Trim()
                If tmp = "}" Then Exit Do
                anim.Thumbnail = tmp : If anim.Thumbnail = "NULL" Then anim.Thumbnail = ""
                anim.Thumbnail = PathUtilities.FileToAbsolutePath(m_apppath, anim.Thumbnail)
                anim.Filename = PathUtilities.FileToAbsolutePath(m_apppath, ficIn.ReadLine().Trim)
                cat.ListObjects.Add(anim)
                ' Reading past the end of the stream yields Nothing, whose Trim throws. The inner
                ' Catch turns that into the end of the section, after the entry has been added.
                Try
                    tmp = ficIn.ReadLine().Trim()
                    If tmp = "}" Then Exit Do
                Catch ex As Exception : Exit Do
                End Try
            Loop
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same layout as LoadAnimLib without the thumbnail line: description, file path, then "}" or a
    ''' discarded separator.
    ''' </summary>
    Private Sub LoadFlashLib(ByRef cat As LML, ficIn As System.IO.StreamReader)
        Try
            Do
                Dim flash As New LibFlash : flash.type = cat.type : flash.subtype = cat.subtype : Dim tmp As String = ficIn.ReadLine().Trim()
                If tmp = "}" Then Exit Do
                flash.Description = tmp : If flash.Description = "NULL" Then flash.Description = ""
                flash.Filename = PathUtilities.FileToAbsolutePath(m_apppath, ficIn.ReadLine().Trim)
                cat.ListObjects.Add(flash)
                Try
                    tmp = ficIn.ReadLine().Trim()
                    If tmp = "}" Then Exit Do
                Catch ex As Exception : Exit Do
                End Try
            Loop
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Each entry is a description, a thumbnail, the mask block read by LoadSrcMask (one or more
    ''' lines), then "}" or a separator. An exception in LoadSrcMask, such as a non-numeric mask
    ''' count, lands in the outer Catch and ends the section without adding that image.
    ''' </summary>
    Private Sub LoadImageLib(ByRef cat As LML, ficIn As System.IO.StreamReader)
        Try
            Do
                Dim image As New LibImage : image.type = cat.type : image.subtype = cat.subtype : Dim tmp As String = ficIn.ReadLine().Trim()
                If tmp = "}" Then Exit Do
                image.Description = tmp : If image.Description = "NULL" Then image.Description = ""
                tmp = ficIn.ReadLine().Trim()
                If tmp = "}" Then Exit Do
                image.Thumbnail = tmp : If image.Thumbnail = "NULL" Then image.Thumbnail = ""
                image.Thumbnail = PathUtilities.FileToAbsolutePath(m_apppath, image.Thumbnail)

                ' The image is added only after its whole mask block has been parsed, so the next
                ' ReadLine starts at the separator.
                LoadSrcMask(ficIn, image.Mask) : cat.ListObjects.Add(image)
                Try
                    tmp = ficIn.ReadLine().Trim()
                    If tmp = "}" Then Exit Do
                Catch ex As Exception : Exit Do
                End Try
            Loop
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same three-line layout as LoadFlashLib: description, file path, then "}" or a separator.
    ''' </summary>
    Private Sub LoadSoundLib(ByRef cat As LML, ficIn As System.IO.StreamReader)
        Try
            Do
                Dim sound As New LibSound : sound.type = cat.type : sound.subtype = cat.subtype : Dim tmp As String = ficIn.ReadLine().Trim()
                If tmp = "}" Then Exit Do
                sound.Description = tmp : If sound.Description = "NULL" Then sound.Description = ""
                sound.Filename = PathUtilities.FileToAbsolutePath(m_apppath, ficIn.ReadLine().Trim)
                cat.ListObjects.Add(sound)
                Try
                    tmp = ficIn.ReadLine().Trim()
                    If tmp = "}" Then Exit Do
                Catch ex As Exception : Exit Do
                End Try
            Loop
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same layout as LoadFlashLib, but the second line names a directory.
    ''' </summary>
    Private Sub LoadBlocLib(ByRef cat As LML, ficIn As System.IO.StreamReader)
        Try
            Do
                Dim bloc As New LibBloc : bloc.type = cat.type : bloc.subtype = cat.subtype : Dim tmp As String = ficIn.ReadLine().Trim()
                If tmp = "}" Then Exit Do
                bloc.Description = tmp : If bloc.Description = "NULL" Then bloc.Description = ""
                ' The first two characters of the stored path are dropped and the rest is appended
                ' to the application folder, so ".\Blocs\Menu" becomes m_apppath & "Blocs\Menu". A
                ' line shorter than two characters makes Substring throw, which ends the section.
                bloc.Directory = m_apppath & ficIn.ReadLine().Trim().Substring(2)
                cat.ListObjects.Add(bloc)
                Try
                    tmp = ficIn.ReadLine().Trim()
                    If tmp = "}" Then Exit Do
                Catch ex As Exception : Exit Do
                End Try
            Loop
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The first line is the source file, optionally followed by a comma and the number of mask
    ''' lines that come next; each mask line is a path, a comma and a color. Lines are split at the
    ''' last comma, so earlier commas stay in the path. Example: "pics\a.png,2" sets Filename from
    ''' "pics\a.png", then reads two lines such as "pics\m1.png,c1", giving Filename "pics\m1.png"
    ''' and Color "c1".
    ''' </summary>
    Private Sub LoadSrcMask(ficIn As System.IO.StreamReader, srcmask As SrcMask)
        Dim buffer As String = ficIn.ReadLine().Trim : Dim pos As Integer = InStrRev(buffer, ",")
        ' With no comma, the whole line is the source path and Masks stays empty.
        If pos <= 0 Then
            srcmask.Filename = buffer
            srcmask.Filename = PathUtilities.FileToAbsolutePath(m_apppath, srcmask.Filename)
            Exit Sub
        End If

        srcmask.Filename = Mid(buffer, 1, pos - 1)
        srcmask.Filename = PathUtilities.FileToAbsolutePath(m_apppath, srcmask.Filename)

        ' The count is converted implicitly from the text after the comma. Text that is not a
        ' number throws, and zero reads no mask lines.
        Dim alpha As Mask : Dim nbalpha As Integer = Mid(buffer, pos + 1)
        For i As Integer = 0 To nbalpha - 1
            ' A mask line without a comma gives pos 0, so Mid receives length -1 and throws.
            alpha = New Mask : buffer = ficIn.ReadLine().Trim() : pos = InStrRev(buffer, ",") : alpha.Filename = Mid(buffer, 1, pos - 1)
            alpha.Filename = PathUtilities.FileToAbsolutePath(m_apppath, alpha.Filename)
            alpha.Color = Mid(buffer, pos + 1) : srcmask.Masks.Add(alpha)
        Next
    End Sub

    ''' <summary>
    ''' Inserts one library entry into the kernel's current document; a Nothing kernel does nothing.
    ''' The container is the kernel's active parent, or the element found at (mx, my) when there is
    ''' none. For videos, Flash, sounds and plain images, files are first copied through
    ''' CopyFileSrcToDest, and the returned path rp is what the new object stores. A failed copy
    ''' ends that case without attaching an object to the container. Items of type "Bloc" match no
    ''' case and nothing happens.
    ''' </summary>
    Public Sub AddElemToPage(kernel As LMHypKernelWrp11.CLMKernel, kernelmanage As KernManage.CKernelManage, libitem As Object, center As Boolean, mx As Integer, my As Integer)
        If kernel IsNot Nothing Then
            Dim Px As Long, Py As Long, Dx As Long, Dy As Long
            Dim dim0 As String = kernel.ActiveParent : If dim0 = "" Then dim0 = kernel.LocateElement(mx, my)
            Dim objcont As LMHypKernelWrp11.CLMObject : kernel.GetObjectFromName(dim0, objcont)
            ' libitem is Object, so type is read late-bound; it holds the kind the loaders copied
            ' from the LML.
            Select Case libitem.type
                Case "Anim"
                    Dim lanimlib As LibAnim = libitem
                    Dim rp As String = "" : Dim bRes = New LMWebCreatorKernelRes11.VBHelpers().CopyFileSrcToDest(KernelCtx.FormApp, kernel, "Videos", lanimlib.Filename, rp)
                    If bRes Then
                        Dim dimelem As Object : dimelem = kernel.AddObjectNoDlgDim0("LMFLV")
                        Dim flv As LMFlv.OBJFlv : flv = kernelmanage.GetManageObjectFromName(kernel, dimelem)
                        If flv IsNot Nothing Then
                            ' The technology flag is chosen by upper-cased extension: .FLV gives
                            ' 0, .MOV and .MP4 give 2, and anything else, such as .AVI, gives 1.
                            flv.m_filename = rp : Dim fif As New System.IO.FileInfo(rp) : Dim ext = fif.Extension.ToUpper
                            If ext = ".FLV" Then
                                flv.m_technologieflag = 0
                            ElseIf ext = ".MOV" OrElse ext = ".MP4" Then
                                flv.m_technologieflag = 2
                            Else : flv.m_technologieflag = 1
                            End If
                            flv.GetDefaultWH(Px, Py)
                            ' The default position is computed in both branches. When not
                            ' centering, Dx and Dy are then overwritten with the mouse
                            ' coordinates.
                            If center Then
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py)
                            Else
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py) : Dx = mx : Dy = my
                            End If
                            flv.m_objectwrp.x = Dx : flv.m_objectwrp.y = Dy : flv.m_objectwrp.w = Px : flv.m_objectwrp.h = Py
                            ' Position and size are set on the wrapper before ReflectSizeChange
                            ' and before the object is attached to its container. After that,
                            ' globalizedProps is cleared, the element tree is reloaded and its tab
                            ' is activated.
                            kernel.ReflectSizeChange(dimelem) : objcont.AddChild(dimelem) : flv.GetPropertyClass.globalizedProps = Nothing
                            KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll() : KernelCtx.FormApp.m_FormBarListElements.ActiveTabElement()
                        End If
                    End If
                Case "Flash"
                    ' Same sequence as the Anim case, copying into the Flashs folder and creating
                    ' an LMFLASH object, with no extension check.
                    Dim nlibflash As LibFlash = libitem : Dim rp As String = "" : Dim bRes = New LMWebCreatorKernelRes11.VBHelpers().CopyFileSrcToDest(KernelCtx.FormApp, kernel, "Flashs", nlibflash.Filename, rp)
                    If bRes Then
                        Dim dimelem As Object : dimelem = kernel.AddObjectNoDlgDim0("LMFLASH")
                        Dim flash As LMFlash.OBJFlash : flash = kernelmanage.GetManageObjectFromName(kernel, dimelem)
                        If flash IsNot Nothing Then
                            flash.m_filename = rp : flash.GetDefaultWH(Px, Py)
                            If center Then
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py)
                            Else
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py) : Dx = mx : Dy = my
                            End If
                            flash.m_objectwrp.x = Dx : flash.m_objectwrp.y = Dy : flash.m_objectwrp.w = Px : flash.m_objectwrp.h = Py
                            kernel.ReflectSizeChange(dimelem) : objcont.AddChild(dimelem) : flash.GetPropertyClass.globalizedProps = Nothing
                            KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll() : KernelCtx.FormApp.m_FormBarListElements.ActiveTabElement()
                        End If
                    End If
                Case "Image"
                    Dim limage As LibImage : limage = libitem
                    ' Tiles images change the page background instead of adding an element, and
                    ' their paths are used as read from the library, without copying.
                    If limage.subtype = "Tiles" Then
                        Dim page As LMHypPageWRP11.CLMPage
                        ' PushUndoModifyObject is called on the page before any of its properties
                        ' change.
                        kernel.GetObjectFromName(kernel.GetPageObjectName(), page) : kernel.PushUndoModifyObject(page, False)
                        Dim max = limage.Mask.Masks.Count()
                        ' A non-zero mask count is taken as True. The background file is cleared,
                        ' the source becomes the mask source, and each mask is added in Collection
                        ' order from index 1 before ReGenerate. With no masks, the source file
                        ' becomes the background.
                        If max Then
                            page.BackgroundFile = "" : page.ClearMasks() : page.SetMaskSource(limage.Mask.Filename)
                            Dim x,alpha
                            For x = 1 To max : alpha = limage.Mask.Masks.Item(x)
                                page.AddMask(alpha.Filename, alpha.Color)
                            Next
                            page.ReGenerate()
                        Else
                            page.BackgroundFile = limage.Mask.Filename
                        End If
                        kernel.ReflectSizeChange(kernel.GetPageObjectName()) : Dim elemprops As LMWebCreatorKernelRes11.ClassBasePropertiesObject
                        kernel.GetObjectPropertiesFromName(kernel.GetPageObjectName(), elemprops) : elemprops.globalizedProps = Nothing

                        KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll() : KernelCtx.FormApp.m_FormBarListElements.ActiveTabElement()
                    Else
                        ' -1 marks the pixel size as unknown until a copied file is opened.
                        Dim filesizex : filesizex = -1 : Dim filesizey = -1
                        ' The LMIMG object is created before any copy, so an Exit Sub below
                        ' returns after creation but before the object is added to a container.
                        Dim rp As String = "" : Dim copyhelper = new LMWebCreatorKernelRes11.VBHelpers() : Dim dimelem As Object : dimelem = kernel.AddObjectNoDlgDim0("LMIMG")
                        Dim cimg As LMImg.OBJImg : cimg = kernelmanage.GetManageObjectFromName(kernel, dimelem)
                        If cimg IsNot Nothing Then
                            ' A path containing "Value:" is used as it stands: it is neither
                            ' copied nor opened for its size.
                            If InStr(limage.Mask.Filename, "Value:")
                                rp = limage.Mask.Filename
                            Else
                                If copyhelper.CopyFileSrcToDest(KernelCtx.FormApp, kernel, "Images", limage.Mask.Filename, rp) Then
                                    ' Width and height are read from the copied file, and the
                                    ' bitmap is disposed at once, releasing the file.
                                    Dim tb As Bitmap = New Bitmap(rp) : filesizex = tb.Width : filesizey = tb.Height : tb.Dispose()
                                Else : Exit Sub
                                End If
                            End If
                            Dim max = limage.Mask.Masks.Count()
                            ' With masks, the copied path becomes the mask source; without them,
                            ' it is the plain image file. ReDim to max - 1 gives an empty array
                            ' when max is 0.
                            If max Then cimg.m_srcfilename = rp Else cimg.Filename = rp
                            ReDim cimg.m_masks(max - 1)
                            Dim x As Object
                            For x = 1 To max : Dim alpha = limage.Mask.Masks.Item(x) : Dim rpmask As String = ""
                                If InStr(alpha.Filename, "Value:")
                                    rpmask = alpha.Filename
                                Else
                                    If Not copyhelper.CopyFileSrcToDest(KernelCtx.FormApp, kernel, "Images", alpha.Filename, rpmask) Then Exit Sub
                                    ' The size comes from the first copied mask only while the
                                    ' source size is still unknown, for example when the source
                                    ' path held "Value:".
                                    If filesizex = -1 And filesizey = -1 Then : Dim tb As Bitmap = New Bitmap(rpmask) : filesizex = tb.Width : filesizey = tb.Height : tb.Dispose() : End If
                                End If
                                cimg.m_masks(x - 1) = New LMUtilRes11.CMask() : cimg.m_masks(x - 1).filename = rpmask : cimg.m_masks(x - 1).maskcolor.name = alpha.Color
                            Next
                            cimg.ReGenerate()
                            ' A measured pixel size takes precedence: a 640 x 480 source gives Px
                            ' 640 and Py 480. GetDefaultWH supplies the size only when no file was
                            ' opened.
                            If filesizex = -1 And filesizey = -1 Then
                                cimg.GetDefaultWH(Px, Py)
                            Else : Px = filesizex : Py = filesizey
                            End If
                            If center Then
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py)
                            Else
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py) : Dx = mx : Dy = my
                            End If
                            cimg.m_objectwrp.x = Dx : cimg.m_objectwrp.y = Dy : cimg.m_objectwrp.w = Px : cimg.m_objectwrp.h = Py
                            kernel.ReflectSizeChange(dimelem) : objcont.AddChild(dimelem) : cimg.GetPropertyClass.globalizedProps = Nothing
                            KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll() : KernelCtx.FormApp.m_FormBarListElements.ActiveTabElement()

                            ' The selection is cleared and then set to the new object; only this
                            ' case changes the selection.
                            KernelCtx.FormApp.m_UcElement.SwapSelectedObject(Nothing) : KernelCtx.FormApp.m_UcElement.SwapSelectedObject(dimelem)
                        End If
                    End If
                Case "Sound"
                    ' Same sequence as the Flash case, copying into the Sounds folder and creating
                    ' an LMSnd object.
                    Dim lsoundlib As LibSound : lsoundlib = libitem : Dim rp As String = ""
                    Dim bres = New LMWebCreatorKernelRes11.VBHelpers().CopyFileSrcToDest(KernelCtx.FormApp, kernel, "Sounds", lsoundlib.Filename, rp)
                    If bres Then
                        Dim dimelem = kernel.AddObjectNoDlgDim0("LMSnd") : Dim sound = kernelmanage.GetManageObjectFromName(kernel, dimelem)
                        If sound IsNot Nothing Then
                            sound.m_filename = rp : sound.GetDefaultWH(Px, Py)
                            If center Then
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py)
                            Else
                                kernel.GetDefaultPosition2(dim0, Dx, Dy, Px, Py) : Dx = mx : Dy = my
                            End If
                            sound.m_objectwrp.x = Dx : sound.m_objectwrp.y = Dy : sound.m_objectwrp.w = Px : sound.m_objectwrp.h = Py
                            kernel.ReflectSizeChange(dimelem) : objcont.AddChild(dimelem) : sound.GetPropertyClass.globalizedProps = Nothing
                            KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll() : KernelCtx.FormApp.m_FormBarListElements.ActiveTabElement()
                        End If
                    End If
            End Select
        End If
    End Sub
End Class
