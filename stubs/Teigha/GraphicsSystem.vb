' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.GraphicsSystem. This is a
' plain stand-in, written from the calls the program makes: graphics modules, devices (screen and
' bitmap), the layout helper device and its views, the view protocol extensions and the selection
' reactor base class. Views keep their centre and field size so that zoom and pan give consistent
' numbers; nothing is drawn on screen, and a bitmap device gives a white image. It is not the real SDK.

Imports System.Drawing
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Namespace Teigha.GraphicsSystem

    Public Enum RenderType
        Main = 0
        Sprite = 1
        Direct = 2
        HighlightSelection = 3
        DirectTopmost = 4
    End Enum

    Public Enum SelectionReactorResult
        NotImplemented = 0
        [Continue] = 1
        Break = 2
    End Enum

    ''' <summary>A graphics module (*.txv) that makes devices.</summary>
    Public Class GsModule
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_nom As String

        Friend Sub New(nom As String)
            m_nom = nom
        End Sub

        Public Function CreateDevice() As Device
            Return New Device(False)
        End Function

        Public Function CreateBitmapDevice() As Device
            Return New Device(True)
        End Function
    End Class

    ''' <summary>A cache of drawables added to a view.</summary>
    Public Class Model
        Inherits Teigha.Runtime.RXObject

        Private m_rendu As RenderType = RenderType.Main
        Friend Modifications As Integer

        Friend Sub New()
        End Sub

        Public Property RenderType As RenderType
            Get
                Return m_rendu
            End Get
            Set(value As RenderType)
                m_rendu = value
            End Set
        End Property

        Public Sub OnModified(entity As Teigha.GraphicsInterface.Drawable, parent As Teigha.GraphicsInterface.Drawable)
            Modifications += 1
        End Sub
    End Class

    ''' <summary>
    ''' A device: a size (OnSize), a palette, properties and views. A bitmap device gives, under the
    ''' property "RasterImage", a white image of its current size.
    ''' </summary>
    Public Class Device
        Inherits Teigha.Runtime.RXObject

        Friend ReadOnly m_bitmap As Boolean
        Friend ReadOnly m_proprietes As Teigha.Runtime.Dictionary
        Friend ReadOnly m_vues As New List(Of View)
        Friend m_largeur As Integer
        Friend m_hauteur As Integer
        Friend m_palette As Color() = s_sombre
        Friend m_fond As Color = Color.Black
        Friend m_misesAJour As Integer

        Private Shared ReadOnly s_sombre As Color() = Palette(Color.Black, Color.White)
        Private Shared ReadOnly s_claire As Color() = Palette(Color.White, Color.Black)

        Friend Sub New(bitmap As Boolean)
            m_bitmap = bitmap
            If bitmap Then
                m_proprietes = New Teigha.Runtime.Dictionary("RasterImage", "BitPerPixel")
            Else
                m_proprietes = New Teigha.Runtime.Dictionary("WindowHWND", "DoubleBufferEnabled", "EnableSoftwareHLR", "DiscardBackFaces")
            End If
        End Sub

        ''' <summary>256 ACI colours: 0 is the background, 7 the foreground, the rest a fixed range.</summary>
        Private Shared Function Palette(fond As Color, devant As Color) As Color()
            Dim p(255) As Color
            Dim base As Color() = {fond, Color.Red, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Magenta, devant}
            For i As Integer = 0 To 255
                If i < base.Length Then
                    p(i) = base(i)
                Else
                    Dim g As Integer = (i * 37) Mod 256
                    p(i) = Color.FromArgb(g, 255 - g, (g * 3) Mod 256)
                End If
            Next
            Return p
        End Function

        Public Shared ReadOnly Property DarkPalette As Color()
            Get
                Return CType(s_sombre.Clone(), Color())
            End Get
        End Property

        Public Shared ReadOnly Property LightPalette As Color()
            Get
                Return CType(s_claire.Clone(), Color())
            End Get
        End Property

        Friend Overridable ReadOnly Property Support As Device
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Properties As Teigha.Runtime.Dictionary
            Get
                Dim d As Device = Support
                If d.m_bitmap Then d.m_proprietes.AtPut("RasterImage", New Teigha.GraphicsInterface.GIRasterImage(d.m_largeur, d.m_hauteur))
                Return d.m_proprietes
            End Get
        End Property

        Public Sub SetLogicalPalette(palette As Color())
            If palette Is Nothing Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "No palette")
            m_palette = palette
            Support.m_palette = palette
        End Sub

        Public Property BackgroundColor As Color
            Get
                Return m_fond
            End Get
            Set(value As Color)
                m_fond = value
                Support.m_fond = value
            End Set
        End Property

        ''' <summary>Sets the output size; views keep their height and take the new width/height ratio.</summary>
        Public Sub OnSize(rect As Rectangle)
            m_largeur = rect.Width
            m_hauteur = rect.Height
            Dim s As Device = Support
            s.m_largeur = rect.Width
            s.m_hauteur = rect.Height
            For Each v In m_vues
                v.AjusterRapport()
            Next
        End Sub

        ''' <summary>Redraw request: counted, nothing is drawn.</summary>
        Public Sub Update()
            m_misesAJour += 1
        End Sub

        Public ReadOnly Property NumViews As Integer
            Get
                Return m_vues.Count
            End Get
        End Property

        Public Function ViewAt(viewIndex As Integer) As View
            If viewIndex < 0 OrElse viewIndex >= m_vues.Count Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidIndex, "View index out of range: " & viewIndex)
            Return m_vues(viewIndex)
        End Function

        Public Function CreateModel() As Model
            Return New Model()
        End Function
    End Class

    ''' <summary>A device showing the current layout of a database through one view.</summary>
    Public Class LayoutHelperDevice
        Inherits Device

        Private ReadOnly m_support As Device

        Private Sub New(support As Device)
            MyBase.New(support.m_bitmap)
            m_support = support
            m_largeur = support.m_largeur
            m_hauteur = support.m_hauteur
        End Sub

        Friend Overrides ReadOnly Property Support As Device
            Get
                Return m_support
            End Get
        End Property

        ''' <summary>A helper on device with one view, zoomed to the extents of the current space.</summary>
        Public Shared Function SetupActiveLayoutViews(device As Device, ctx As ContextForDbDatabase) As LayoutHelperDevice
            If device Is Nothing OrElse ctx Is Nothing Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "No device or context")
            Dim h As New LayoutHelperDevice(device)
            Dim v As New View(h, ctx.Database)
            h.m_vues.Add(v)
            v.ZoomEtendue()
            Return h
        End Function

        Public ReadOnly Property ActiveView As View
            Get
                Return m_vues(0)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A top view: a target point (the centre) and a field width and height, in drawing units. Eye
    ''' coordinates are drawing coordinates minus the target.
    ''' </summary>
    Public Class View
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_device As Device
        Friend ReadOnly m_db As Database
        Friend m_cible As Point3d
        Friend m_largeurChamp As Double = 420
        Friend m_hauteurChamp As Double = 297
        Friend ReadOnly m_dessinables As New List(Of KeyValuePair(Of Teigha.GraphicsInterface.Drawable, Model))

        Friend Sub New(device As Device, db As Database)
            m_device = device
            m_db = db
        End Sub

        Public ReadOnly Property Device As Device
            Get
                Return m_device
            End Get
        End Property

        Public ReadOnly Property FieldWidth As Double
            Get
                Return m_largeurChamp
            End Get
        End Property

        Public ReadOnly Property FieldHeight As Double
            Get
                Return m_hauteurChamp
            End Get
        End Property

        ''' <summary>Drawing coordinates to eye coordinates.</summary>
        Public ReadOnly Property ViewingMatrix As Matrix3d
            Get
                Return Matrix3d.Displacement(-m_cible.GetAsVector())
            End Get
        End Property

        ''' <summary>Zoom(2) halves the field, showing things twice as big.</summary>
        Public Sub Zoom(zoomFactor As Double)
            If Not (zoomFactor > 0) OrElse Double.IsInfinity(zoomFactor) Then Return
            m_largeurChamp /= zoomFactor
            m_hauteurChamp /= zoomFactor
        End Sub

        ''' <summary>Moves the view by a vector given in eye coordinates.</summary>
        Public Sub Dolly(x As Double, y As Double, z As Double)
            m_cible = New Point3d(m_cible.X + x, m_cible.Y + y, m_cible.Z + z)
        End Sub

        Public Sub Dolly(dollyVector As Vector3d)
            Dolly(dollyVector.X, dollyVector.Y, dollyVector.Z)
        End Sub

        Public Sub Add(sceneGraph As Teigha.GraphicsInterface.Drawable, model As Model)
            m_dessinables.Add(New KeyValuePair(Of Teigha.GraphicsInterface.Drawable, Model)(sceneGraph, model))
        End Sub

        Friend Sub CopierDe(autre As View)
            m_cible = autre.m_cible
            m_largeurChamp = autre.m_largeurChamp
            m_hauteurChamp = autre.m_hauteurChamp
            AjusterRapport()
        End Sub

        Friend Sub AjusterRapport()
            If m_device.m_largeur > 0 AndAlso m_device.m_hauteur > 0 AndAlso m_hauteurChamp > 0 Then
                m_largeurChamp = m_hauteurChamp * m_device.m_largeur / m_device.m_hauteur
            End If
        End Sub

        ''' <summary>Box of the current space of the database, in eye coordinates (Nothing when empty).</summary>
        Friend Function EtendueEspaceCourant() As Extents3d?
            If m_db Is Nothing Then Return Nothing
            Dim espace As BlockTableRecord = TryCast(m_db.CurrentSpaceId.Objet, BlockTableRecord)
            If espace Is Nothing Then Return Nothing
            Dim b As New Boite()
            For Each oid As ObjectId In espace.m_entites
                Dim e As Entity = TryCast(oid.Objet, Entity)
                If e Is Nothing OrElse e.m_efface OrElse Not e.m_visible Then Continue For
                Dim be As Boite = e.CalculerEtendue()
                If be IsNot Nothing AndAlso Not be.Vide Then b.Ajouter(be.EnEtendue())
            Next
            If b.Vide Then Return Nothing
            Dim x As Extents3d = b.EnEtendue()
            x.TransformBy(ViewingMatrix)
            Return x
        End Function

        ''' <summary>Centres the view on a box given in eye coordinates and fits it in the field.</summary>
        Friend Sub Cadrer(min As Point3d, max As Point3d)
            Dim centre As Point3d = New Point3d((min.X + max.X) / 2, (min.Y + max.Y) / 2, (min.Z + max.Z) / 2)
            m_cible = New Point3d(m_cible.X + centre.X, m_cible.Y + centre.Y, m_cible.Z + centre.Z)
            Dim l As Double = Math.Max(max.X - min.X, 1.0E-6)
            Dim h As Double = Math.Max(max.Y - min.Y, 1.0E-6)
            Dim rapport As Double = If(m_device.m_largeur > 0 AndAlso m_device.m_hauteur > 0, m_device.m_largeur / CDbl(m_device.m_hauteur), l / h)
            If l / h > rapport Then h = l / rapport
            m_hauteurChamp = h
            m_largeurChamp = h * rapport
        End Sub

        Friend Sub ZoomEtendue()
            Dim e As Extents3d? = EtendueEspaceCourant()
            If e.HasValue Then Cadrer(e.Value.MinPoint, e.Value.MaxPoint)
        End Sub
    End Class

    ''' <summary>Settings that tie a device to a database.</summary>
    Public Class ContextForDbDatabase
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_db As Database
        Private m_utiliserModele As Boolean

        Public Sub New(database As Database)
            m_db = database
        End Sub

        Friend ReadOnly Property Database As Database
            Get
                Return m_db
            End Get
        End Property

        Public Property UseGsModel As Boolean
            Get
                Return m_utiliserModele
            End Get
            Set(value As Boolean)
                m_utiliserModele = value
            End Set
        End Property
    End Class

    ''' <summary>View functions on a View: eye transform, copying a view, extents and zoom to extents.</summary>
    Public Class AbstractViewPE
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_vue As View

        Public Sub New(viewObject As Teigha.Runtime.RXObject)
            m_vue = TryCast(viewObject, View)
            If m_vue Is Nothing Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotThatKindOfClass, "Not a view")
        End Sub

        Public ReadOnly Property WorldToEye As Matrix3d
            Get
                Return m_vue.ViewingMatrix
            End Get
        End Property

        ''' <summary>Gives this view the centre and field of another view.</summary>
        Public Function SetView(sourceView As Teigha.Runtime.RXObject) As Boolean
            Dim source As View = TryCast(sourceView, View)
            If source Is Nothing Then Return False
            m_vue.CopierDe(source)
            Return True
        End Function

        ''' <summary>Box of the shown space in eye coordinates; False when the space is empty.</summary>
        Public Function GetViewExtents(extents As BoundBlock3d) As Boolean
            Dim e As Extents3d? = m_vue.EtendueEspaceCourant()
            If Not e.HasValue Then Return False
            extents.Set(e.Value.MinPoint, e.Value.MaxPoint)
            Return True
        End Function

        Public Function ZoomExtents(extents As BoundBlock3d) As Boolean
            If extents Is Nothing Then Return False
            m_vue.Cadrer(extents.GetMinimumPoint(), extents.GetMaximumPoint())
            Return True
        End Function
    End Class

    ''' <summary>Writes a view into a viewport entity or the saved model view.</summary>
    Public Class AbstractViewportData
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_objet As DBObject

        Public Sub New(viewport As Teigha.Runtime.RXObject)
            m_objet = TryCast(viewport, DBObject)
            If Not (TypeOf m_objet Is Teigha.DatabaseServices.Viewport OrElse TypeOf m_objet Is ViewportTableRecord) Then
                Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotThatKindOfClass, "Not a viewport")
            End If
        End Sub

        Public Sub SetView(view As View)
            If view Is Nothing Then Return
            m_objet.Modif()
            If TypeOf m_objet Is Teigha.DatabaseServices.Viewport Then
                Dim v As Teigha.DatabaseServices.Viewport = DirectCast(m_objet, Teigha.DatabaseServices.Viewport)
                v.m_centreVue = New Point2d(view.m_cible.X, view.m_cible.Y)
                v.m_hauteurVue = view.m_hauteurChamp
            Else
                Dim r As ViewportTableRecord = DirectCast(m_objet, ViewportTableRecord)
                r.m_centreVue = New Point2d(view.m_cible.X, view.m_cible.Y)
                r.m_hauteurVue = view.m_hauteurChamp
                r.m_largeurVue = view.m_largeurChamp
            End If
        End Sub
    End Class

    ''' <summary>What the selection of a view reports, one drawable at a time.</summary>
    Public Class DrawableDesc
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_parent As DrawableDesc
        Private ReadOnly m_persistId As IntPtr
        Private m_ignorer As Boolean

        Friend Sub New(parent As DrawableDesc, persistId As IntPtr)
            m_parent = parent
            m_persistId = persistId
        End Sub

        Public ReadOnly Property Parent As DrawableDesc
            Get
                Return m_parent
            End Get
        End Property

        Public ReadOnly Property PersistId As IntPtr
            Get
                Return m_persistId
            End Get
        End Property

        Public Property MarkedToSkip As Boolean
            Get
                Return m_ignorer
            End Get
            Set(value As Boolean)
                m_ignorer = value
            End Set
        End Property
    End Class

    ''' <summary>Base of the program's selection reactors.</summary>
    Public MustInherit Class SelectionReactor
        Inherits Teigha.Runtime.RXObject

        Protected Sub New()
        End Sub

        Public Overridable Function Selected(pDrawableDesc As DrawableDesc) As Boolean
            Return False
        End Function

        Public Overridable Function Selected(pthNode As Teigha.GraphicsInterface.PathNode, viewInfo As Teigha.GraphicsInterface.Viewport) As SelectionReactorResult
            Return SelectionReactorResult.NotImplemented
        End Function
    End Class

End Namespace
