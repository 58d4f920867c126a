' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.Geometry. This is a plain
' stand-in, written from the calls the program makes: points, vectors, 4x4 matrices, extents and
' point collections with ordinary arithmetic. It is not the real SDK.

Imports System.Globalization

Namespace Teigha.Geometry

    Public Structure Point2d
        Private ReadOnly m_x As Double
        Private ReadOnly m_y As Double

        Public Sub New(x As Double, y As Double)
            m_x = x
            m_y = y
        End Sub

        Public ReadOnly Property X As Double
            Get
                Return m_x
            End Get
        End Property

        Public ReadOnly Property Y As Double
            Get
                Return m_y
            End Get
        End Property

        Public Overrides Function Equals(obj As Object) As Boolean
            If Not TypeOf obj Is Point2d Then Return False
            Dim p As Point2d = DirectCast(obj, Point2d)
            Return p.m_x = m_x AndAlso p.m_y = m_y
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_x.GetHashCode() Xor (m_y.GetHashCode() << 1)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1})", m_x, m_y)
        End Function
    End Structure

    Public Structure Vector3d
        Private ReadOnly m_x As Double
        Private ReadOnly m_y As Double
        Private ReadOnly m_z As Double

        Public Sub New(x As Double, y As Double, z As Double)
            m_x = x
            m_y = y
            m_z = z
        End Sub

        Public ReadOnly Property X As Double
            Get
                Return m_x
            End Get
        End Property

        Public ReadOnly Property Y As Double
            Get
                Return m_y
            End Get
        End Property

        Public ReadOnly Property Z As Double
            Get
                Return m_z
            End Get
        End Property

        Friend ReadOnly Property Longueur As Double
            Get
                Return Math.Sqrt(m_x * m_x + m_y * m_y + m_z * m_z)
            End Get
        End Property

        Public Shared Operator -(a As Vector3d) As Vector3d
            Return New Vector3d(-a.m_x, -a.m_y, -a.m_z)
        End Operator

        Public Shared Operator /(a As Vector3d, s As Double) As Vector3d
            Return New Vector3d(a.m_x / s, a.m_y / s, a.m_z / s)
        End Operator

        Public Shared Operator *(m As Matrix3d, v As Vector3d) As Vector3d
            Return m.AppliquerVecteur(v)
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            If Not TypeOf obj Is Vector3d Then Return False
            Dim v As Vector3d = DirectCast(obj, Vector3d)
            Return v.m_x = m_x AndAlso v.m_y = m_y AndAlso v.m_z = m_z
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_x.GetHashCode() Xor (m_y.GetHashCode() << 1) Xor (m_z.GetHashCode() << 2)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", m_x, m_y, m_z)
        End Function
    End Structure

    Public Structure Point3d
        Private ReadOnly m_x As Double
        Private ReadOnly m_y As Double
        Private ReadOnly m_z As Double

        Public Sub New(x As Double, y As Double, z As Double)
            m_x = x
            m_y = y
            m_z = z
        End Sub

        Public ReadOnly Property X As Double
            Get
                Return m_x
            End Get
        End Property

        Public ReadOnly Property Y As Double
            Get
                Return m_y
            End Get
        End Property

        Public ReadOnly Property Z As Double
            Get
                Return m_z
            End Get
        End Property

        ''' <summary>Coordinate 0 (X), 1 (Y) or 2 (Z).</summary>
        Default Public ReadOnly Property Item(index As Integer) As Double
            Get
                Return Coordinate(index)
            End Get
        End Property

        ''' <summary>Coordinate 0 (X), 1 (Y) or 2 (Z).</summary>
        Public ReadOnly Property Coordinate(index As Integer) As Double
            Get
                Select Case index
                    Case 0 : Return m_x
                    Case 1 : Return m_y
                    Case 2 : Return m_z
                End Select
                Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidIndex, "Point coordinate index out of range: " & index)
            End Get
        End Property

        Public Function TransformBy(leftSide As Matrix3d) As Point3d
            Return leftSide.AppliquerPoint(Me)
        End Function

        Public Function GetAsVector() As Vector3d
            Return New Vector3d(m_x, m_y, m_z)
        End Function

        Public Shared Operator -(a As Point3d, b As Point3d) As Vector3d
            Return New Vector3d(a.m_x - b.m_x, a.m_y - b.m_y, a.m_z - b.m_z)
        End Operator

        Public Shared Operator +(a As Point3d, v As Vector3d) As Point3d
            Return New Point3d(a.m_x + v.X, a.m_y + v.Y, a.m_z + v.Z)
        End Operator

        Public Shared Operator *(m As Matrix3d, p As Point3d) As Point3d
            Return m.AppliquerPoint(p)
        End Operator

        Public Shared Operator =(a As Point3d, b As Point3d) As Boolean
            Return a.m_x = b.m_x AndAlso a.m_y = b.m_y AndAlso a.m_z = b.m_z
        End Operator

        Public Shared Operator <>(a As Point3d, b As Point3d) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Point3d AndAlso DirectCast(obj, Point3d) = Me
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_x.GetHashCode() Xor (m_y.GetHashCode() << 1) Xor (m_z.GetHashCode() << 2)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", m_x, m_y, m_z)
        End Function
    End Structure

    Public Structure Scale3d
        Private ReadOnly m_x As Double
        Private ReadOnly m_y As Double
        Private ReadOnly m_z As Double
        Private ReadOnly m_defini As Boolean

        Public Sub New(x As Double, y As Double, z As Double)
            m_x = x
            m_y = y
            m_z = z
            m_defini = True
        End Sub

        ' A Scale3d left at its default value counts as 1, 1, 1.
        Public ReadOnly Property X As Double
            Get
                Return If(m_defini, m_x, 1.0)
            End Get
        End Property

        Public ReadOnly Property Y As Double
            Get
                Return If(m_defini, m_y, 1.0)
            End Get
        End Property

        Public ReadOnly Property Z As Double
            Get
                Return If(m_defini, m_z, 1.0)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", X, Y, Z)
        End Function
    End Structure

    ''' <summary>A 4x4 transformation matrix (row-major, points are column vectors).</summary>
    Public Structure Matrix3d
        ' Nothing stands for the identity, so a default Matrix3d is the identity.
        Private ReadOnly m_e As Double()

        Friend Sub New(elements As Double())
            m_e = elements
        End Sub

        Friend Function Element(ligne As Integer, colonne As Integer) As Double
            If m_e Is Nothing Then Return If(ligne = colonne, 1.0, 0.0)
            Return m_e(ligne * 4 + colonne)
        End Function

        Friend Shared ReadOnly Property Identity As Matrix3d
            Get
                Return New Matrix3d()
            End Get
        End Property

        Public Shared Function Displacement(vector As Vector3d) As Matrix3d
            Return New Matrix3d(New Double() {1, 0, 0, vector.X, 0, 1, 0, vector.Y, 0, 0, 1, vector.Z, 0, 0, 0, 1})
        End Function

        ''' <summary>Rotation about an axis parallel to Z through center (the drawings are 2D).</summary>
        Friend Shared Function RotationZ(angle As Double, centre As Point3d) As Matrix3d
            Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle)
            Dim r As New Matrix3d(New Double() {c, -s, 0, 0, s, c, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1})
            Return Displacement(centre.GetAsVector()) * r * Displacement(-centre.GetAsVector())
        End Function

        Friend Shared Function Echelle(sx As Double, sy As Double, sz As Double) As Matrix3d
            Return New Matrix3d(New Double() {sx, 0, 0, 0, 0, sy, 0, 0, 0, 0, sz, 0, 0, 0, 0, 1})
        End Function

        Public Shared Operator *(a As Matrix3d, b As Matrix3d) As Matrix3d
            Dim r(15) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    Dim somme As Double = 0
                    For k As Integer = 0 To 3
                        somme += a.Element(i, k) * b.Element(k, j)
                    Next
                    r(i * 4 + j) = somme
                Next
            Next
            Return New Matrix3d(r)
        End Operator

        Friend Function AppliquerPoint(p As Point3d) As Point3d
            Dim x As Double = Element(0, 0) * p.X + Element(0, 1) * p.Y + Element(0, 2) * p.Z + Element(0, 3)
            Dim y As Double = Element(1, 0) * p.X + Element(1, 1) * p.Y + Element(1, 2) * p.Z + Element(1, 3)
            Dim z As Double = Element(2, 0) * p.X + Element(2, 1) * p.Y + Element(2, 2) * p.Z + Element(2, 3)
            Dim w As Double = Element(3, 0) * p.X + Element(3, 1) * p.Y + Element(3, 2) * p.Z + Element(3, 3)
            If w <> 0 AndAlso w <> 1 Then Return New Point3d(x / w, y / w, z / w)
            Return New Point3d(x, y, z)
        End Function

        Friend Function AppliquerVecteur(v As Vector3d) As Vector3d
            Return New Vector3d(Element(0, 0) * v.X + Element(0, 1) * v.Y + Element(0, 2) * v.Z,
                                Element(1, 0) * v.X + Element(1, 1) * v.Y + Element(1, 2) * v.Z,
                                Element(2, 0) * v.X + Element(2, 1) * v.Y + Element(2, 2) * v.Z)
        End Function

        ''' <summary>Inverse by Gauss-Jordan elimination; a singular matrix gives the identity.</summary>
        Friend Function Inverse() As Matrix3d
            Dim a(3, 7) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    a(i, j) = Element(i, j)
                Next
                a(i, 4 + i) = 1
            Next
            For col As Integer = 0 To 3
                Dim pivot As Integer = col
                For i As Integer = col + 1 To 3
                    If Math.Abs(a(i, col)) > Math.Abs(a(pivot, col)) Then pivot = i
                Next
                If Math.Abs(a(pivot, col)) < 1.0E-300 Then Return Identity
                If pivot <> col Then
                    For j As Integer = 0 To 7
                        Dim t As Double = a(col, j) : a(col, j) = a(pivot, j) : a(pivot, j) = t
                    Next
                End If
                Dim d As Double = a(col, col)
                For j As Integer = 0 To 7
                    a(col, j) /= d
                Next
                For i As Integer = 0 To 3
                    If i <> col AndAlso a(i, col) <> 0 Then
                        Dim f As Double = a(i, col)
                        For j As Integer = 0 To 7
                            a(i, j) -= f * a(col, j)
                        Next
                    End If
                Next
            Next
            Dim r(15) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    r(i * 4 + j) = a(i, 4 + j)
                Next
            Next
            Return New Matrix3d(r)
        End Function
    End Structure

    ''' <summary>An axis-aligned box given by its two corners.</summary>
    Public Structure Extents3d
        Private m_min As Point3d
        Private m_max As Point3d

        Friend Sub New(min As Point3d, max As Point3d)
            m_min = min
            m_max = max
        End Sub

        Public ReadOnly Property MinPoint As Point3d
            Get
                Return m_min
            End Get
        End Property

        Public ReadOnly Property MaxPoint As Point3d
            Get
                Return m_max
            End Get
        End Property

        ''' <summary>Replaces the box by the box around its eight transformed corners.</summary>
        Public Sub TransformBy(transform As Matrix3d)
            Dim b As New Boite()
            For Each x In {m_min.X, m_max.X}
                For Each y In {m_min.Y, m_max.Y}
                    For Each z In {m_min.Z, m_max.Z}
                        b.Ajouter(transform * New Point3d(x, y, z))
                    Next
                Next
            Next
            m_min = b.Min
            m_max = b.Max
        End Sub

        Public Overrides Function ToString() As String
            Return "(" & m_min.ToString() & "," & m_max.ToString() & ")"
        End Function
    End Structure

    ''' <summary>Helper that grows a box point by point, starting empty.</summary>
    Friend Class Boite
        Friend Vide As Boolean = True
        Friend Min As Point3d
        Friend Max As Point3d

        Friend Sub Ajouter(p As Point3d)
            If Vide Then
                Min = p
                Max = p
                Vide = False
            Else
                Min = New Point3d(Math.Min(Min.X, p.X), Math.Min(Min.Y, p.Y), Math.Min(Min.Z, p.Z))
                Max = New Point3d(Math.Max(Max.X, p.X), Math.Max(Max.Y, p.Y), Math.Max(Max.Z, p.Z))
            End If
        End Sub

        Friend Sub Ajouter(e As Extents3d)
            Ajouter(e.MinPoint)
            Ajouter(e.MaxPoint)
        End Sub

        Friend Function EnEtendue() As Extents3d
            Return New Extents3d(Min, Max)
        End Function
    End Class

    ''' <summary>A box used by the view functions (view extents, zoom extents).</summary>
    Public Class BoundBlock3d
        Implements IDisposable

        Private m_min As Point3d
        Private m_max As Point3d

        Public Sub New()
        End Sub

        Public Function [Set](point1 As Point3d, point2 As Point3d) As BoundBlock3d
            m_min = New Point3d(Math.Min(point1.X, point2.X), Math.Min(point1.Y, point2.Y), Math.Min(point1.Z, point2.Z))
            m_max = New Point3d(Math.Max(point1.X, point2.X), Math.Max(point1.Y, point2.Y), Math.Max(point1.Z, point2.Z))
            Return Me
        End Function

        Public Function GetMinimumPoint() As Point3d
            Return m_min
        End Function

        Public Function GetMaximumPoint() As Point3d
            Return m_max
        End Function

        ''' <summary>
        ''' Dispose has an empty body in this stub, whose box holds only two managed points, whereas
        ''' the SDK's BoundBlock3d releases its native object here.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Point3dCollection
        Implements IEnumerable(Of Point3d)

        Private ReadOnly m_points As New List(Of Point3d)

        Public Sub New()
        End Sub

        Public Function Add(value As Point3d) As Integer
            m_points.Add(value)
            Return m_points.Count - 1
        End Function

        Default Public Property Item(index As Integer) As Point3d
            Get
                Return m_points(index)
            End Get
            Set(value As Point3d)
                m_points(index) = value
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Point3d) Implements IEnumerable(Of Point3d).GetEnumerator
            Return m_points.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_points.GetEnumerator()
        End Function
    End Class

End Namespace
