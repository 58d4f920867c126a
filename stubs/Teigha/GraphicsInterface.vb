' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.GraphicsInterface. This is a
' plain stand-in, written from the calls the program makes: the Drawable base class that the
' program's own drawables (OdViewExMgd) derive from, the drawing contexts they receive, and the raster
' image a bitmap device gives. Nothing is drawn on screen. It is not the real SDK.

Namespace Teigha.GraphicsInterface

    ''' <summary>Something that can be drawn. Database objects derive from it too.</summary>
    Public MustInherit Class Drawable
        Inherits Teigha.Runtime.RXObject

        Protected Sub New()
        End Sub

        Protected Overridable Sub SubViewportDraw(vd As ViewportDraw)
        End Sub

        Protected Overridable Function SubSetAttributes(traits As DrawableTraits) As Integer
            Return 0
        End Function

        Protected Overridable Function SubViewportDrawLogicalFlags(vd As ViewportDraw) As Integer
            Return 0
        End Function

        Protected Overridable Function SubWorldDraw(wd As WorldDraw) As Boolean
            Return True
        End Function

        Public Overridable ReadOnly Property IsPersistent As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overridable ReadOnly Property Id As Teigha.DatabaseServices.ObjectId
            Get
                Return New Teigha.DatabaseServices.ObjectId()
            End Get
        End Property

        ''' <summary>The box around the drawable, or no value when it has no size.</summary>
        Public ReadOnly Property Bounds As Teigha.Geometry.Extents3d?
            Get
                Return CalculerBornes()
            End Get
        End Property

        Friend Overridable Function CalculerBornes() As Teigha.Geometry.Extents3d?
            Return Nothing
        End Function
    End Class

    Public Class DrawableTraits
        Inherits Teigha.Runtime.RXObject

        Friend Sub New()
        End Sub
    End Class

    Public Enum FillType
        FillAlways = 1
        FillNever = 2
    End Enum

    Public Class SubEntityTraits
        Inherits Teigha.Runtime.RXObject

        Private m_remplissage As FillType = FillType.FillNever

        Friend Sub New()
        End Sub

        Public Property FillType As FillType
            Get
                Return m_remplissage
            End Get
            Set(value As FillType)
                m_remplissage = value
            End Set
        End Property
    End Class

    ''' <summary>Geometry output of a drawing context; the stand-in keeps the polygons it is given.</summary>
    Public Class Geometry
        Inherits Teigha.Runtime.RXObject

        Friend ReadOnly Polygones As New List(Of Global.Teigha.Geometry.Point3d())

        Friend Sub New()
        End Sub

        Public Function Polygon(points As Global.Teigha.Geometry.Point3dCollection) As Boolean
            Polygones.Add(points.ToArray())
            Return True
        End Function
    End Class

    Public Class ViewportGeometry
        Inherits Geometry

        Friend Sub New()
        End Sub
    End Class

    Public MustInherit Class CommonDraw
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_traits As New SubEntityTraits()

        Friend Sub New()
        End Sub

        Public ReadOnly Property SubEntityTraits As SubEntityTraits
            Get
                Return m_traits
            End Get
        End Property
    End Class

    Public Class WorldDraw
        Inherits CommonDraw

        Friend Sub New()
        End Sub
    End Class

    Public Class ViewportDraw
        Inherits CommonDraw

        Private ReadOnly m_vue As Viewport
        Private ReadOnly m_geometrie As New ViewportGeometry()

        Friend Sub New(vue As Viewport)
            m_vue = vue
        End Sub

        Public ReadOnly Property Viewport As Viewport
            Get
                Return m_vue
            End Get
        End Property

        Public ReadOnly Property Geometry As ViewportGeometry
            Get
                Return m_geometrie
            End Get
        End Property
    End Class

    ''' <summary>The view a drawable is drawn in: world to eye coordinates and back.</summary>
    Public Class Viewport
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_versOeil As Global.Teigha.Geometry.Matrix3d

        Friend Sub New(versOeil As Global.Teigha.Geometry.Matrix3d)
            m_versOeil = versOeil
        End Sub

        Public ReadOnly Property WorldToEyeTransform As Global.Teigha.Geometry.Matrix3d
            Get
                Return m_versOeil
            End Get
        End Property

        Public ReadOnly Property EyeToWorldTransform As Global.Teigha.Geometry.Matrix3d
            Get
                Return m_versOeil.Inverse()
            End Get
        End Property
    End Class

    Public Class PathNode
        Inherits Teigha.Runtime.RXObject

        Friend Sub New()
        End Sub
    End Class

    ''' <summary>Image of a bitmap device: 24-bit rows, each padded to a multiple of 4 bytes.</summary>
    Public Class GIRasterImage
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_lignes As Byte()

        ''' <summary>A white image of largeur x hauteur pixels.</summary>
        Friend Sub New(largeur As Integer, hauteur As Integer)
            Dim pas As Integer = ((Math.Max(0, largeur) * 3 + 3) \ 4) * 4
            m_lignes = New Byte(pas * Math.Max(0, hauteur) - 1) {}
            For i As Integer = 0 To m_lignes.Length - 1
                m_lignes(i) = 255
            Next
        End Sub

        Public ReadOnly Property ScanLines As Byte()
            Get
                Return m_lignes
            End Get
        End Property
    End Class

End Namespace
