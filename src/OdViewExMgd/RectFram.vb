' Draws a rectangle between a fixed base corner and a moving opposite corner as transient
' graphics, kept square to the screen in any view. Corner 0 is set at construction and corner 2 by
' setValue. Corners 1 and 3 are rebuilt on every viewport draw from the eye-space coordinates of
' those two. Add must be called first to attach the rectangle to a view through a direct-render
' model created on first use; after that, setValue notifies the model so the view redraws it.
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface

Namespace OdViewExMgd
    Friend Class RectFram
        Inherits DrawableImp

        Private [mod] As Teigha.GraphicsSystem.Model
        Private m_pts As Point3dCollection

        Public Sub New()
            m_pts = New Point3dCollection()
            m_pts.Add(New Point3d())
            m_pts.Add(New Point3d())
            m_pts.Add(New Point3d())
            m_pts.Add(New Point3d())
        End Sub

        Public Sub New(pt As Point3d)
            m_pts = New Point3dCollection()
            m_pts.Add(pt)
            m_pts.Add(pt)
            m_pts.Add(pt)
            m_pts.Add(pt)
        End Sub

        Protected Overrides Sub SubViewportDraw(vd As ViewportDraw)
            Using vp As Viewport = vd.Viewport
                Using geom As ViewportGeometry = vd.Geometry
                    vd.SubEntityTraits.FillType = FillType.FillNever
                    Dim mat As Matrix3d = vp.WorldToEyeTransform
                    Dim pt0 As Point3d = mat * m_pts(0)
                    Dim pt2 As Point3d = mat * m_pts(2)
                    ' In eye space, corner 1 takes the X of corner 0 and the Y of corner 2, and
                    ' corner 3 takes the reverse. For example, eye corners (0, 0) and (10, 5) give
                    ' (0, 5) and (10, 0); both use the depth of corner 2.
                    m_pts(1) = New Point3d(pt0.X, pt2.Y, pt2.Z)
                    m_pts(3) = New Point3d(pt2.X, pt0.Y, pt2.Z)
                    mat = vp.EyeToWorldTransform
                    m_pts(1) = m_pts(1).TransformBy(mat)
                    m_pts(3) = m_pts(3).TransformBy(mat)
                    geom.Polygon(m_pts)
                End Using
            End Using
        End Sub

        Public Sub setValue(pt As Point3d)
            m_pts(2) = pt
            If [mod] IsNot Nothing Then
                Dim parent As Drawable = Nothing
                [mod].OnModified(Me, parent)
            End If
        End Sub

        Public ReadOnly Property BasePoint As Point3d
            Get
                Return m_pts(0)
            End Get
        End Property

        Public Sub Add(pView As Teigha.GraphicsSystem.View)
            If [mod] Is Nothing Then
                [mod] = pView.Device.CreateModel()
                [mod].RenderType = Teigha.GraphicsSystem.RenderType.Direct
            End If
            pView.Add(Me, [mod])
        End Sub
    End Class
End Namespace
