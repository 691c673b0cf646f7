' Stand-in for the property classes of the maker's LMWebCreatorKernelRes11 library (not to be had): an object's name, position and size shown in a PropertyGrid, the palette colours, and a caption above the grid.
Imports System.ComponentModel

Namespace Global.LMWebCreatorKernelRes11

    Public Class ClassBasePropertiesObject
        Protected m_object As LMHypKernelWrp11.CLMObject
        Protected m_kernel As LMHypKernelWrp11.CLMKernel

        <Browsable(False)>
        Public Property globalizedProps As Object

        Public Sub New()
        End Sub

        Public Sub New(obj As LMHypKernelWrp11.CLMObject)
            SetObject(obj)
        End Sub

        Public Sub SetObject(obj As LMHypKernelWrp11.CLMObject)
            m_object = obj
            obj.GetKernel(m_kernel)
        End Sub

        Public Sub Init(kernel As LMHypKernelWrp11.CLMKernel, grid As PropertyGrid)
            m_kernel = kernel
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_object.objectname
            End Get
        End Property

        Public Property Left As Integer
            Get
                Return m_object.x
            End Get
            Set(value As Integer)
                Modify(Sub() m_object.x = value)
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return m_object.y
            End Get
            Set(value As Integer)
                Modify(Sub() m_object.y = value)
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_object.w
            End Get
            Set(value As Integer)
                Modify(Sub() m_object.w = value)
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return m_object.h
            End Get
            Set(value As Integer)
                Modify(Sub() m_object.h = value)
            End Set
        End Property

        Protected Sub Modify(change As Action)
            m_kernel.PushUndoModifyObject(m_object, False)
            change()
            m_kernel.ReflectSizeChange(m_object.objectname)
        End Sub
    End Class

    Public Class CPalette
        <TypeConverter(GetType(ArrayConverter))>
        Public ReadOnly Property Colors As CPaletteColor()

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, grid As PropertyGrid)
            Colors = Enumerable.Range(0, kernel.GetNMaskColor()).Select(Function(i) New CPaletteColor(kernel, i)).ToArray()
        End Sub
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class CPaletteColor
        Private m_kernel As LMHypKernelWrp11.CLMKernel

        Public ReadOnly Property ColorIndex As Integer

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, index As Integer)
            m_kernel = kernel
            ColorIndex = index
        End Sub

        Public Property Color As Color
            Get
                Dim r, g, b As Byte, t As Integer, name As String = Nothing
                m_kernel.GetMaskColorAt(ColorIndex, r, g, b, t, name)
                Return Color.FromArgb(r, g, b)
            End Get
            Set(value As Color)
                Dim r, g, b As Byte, t As Integer, name As String = Nothing
                m_kernel.GetMaskColorAt(ColorIndex, r, g, b, t, name)
                m_kernel.PushUndoPalette(False)
                m_kernel.SetMaskColorAt(ColorIndex, value.R, value.G, value.B, t, name)
                m_kernel.RegenerateObjects()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Dim r, g, b As Byte, t As Integer, name As String = Nothing
            m_kernel.GetMaskColorAt(ColorIndex, r, g, b, t, name)
            Return name
        End Function
    End Class

    Public Class PropGridHeader
        Inherits Label

        Private WithEvents m_grid As PropertyGrid

        Public Sub New()
            AutoSize = False
            TextAlign = ContentAlignment.MiddleLeft
            Font = New Font(Font, FontStyle.Bold)
        End Sub

        Public Sub SetPropGrid(grid As PropertyGrid)
            m_grid = grid
        End Sub

        Private Sub m_grid_SelectedObjectsChanged(sender As Object, e As EventArgs) Handles m_grid.SelectedObjectsChanged
            Dim names = m_grid.SelectedObjects.OfType(Of ClassBasePropertiesObject)().Select(Function(o) o.Name)
            Text = String.Join(", ", names)
        End Sub
    End Class

End Namespace
