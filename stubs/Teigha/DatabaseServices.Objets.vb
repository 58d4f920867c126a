' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.DatabaseServices, part 1:
' object ids, handles and the objects a drawing holds (entities, block definitions and references,
' attributes, symbol tables, dictionaries, layouts, XData, dynamic-block properties). This is a plain
' stand-in, written from the calls the program makes. It is not the real SDK.
'
' Every object lives in its Database, found by its handle. An ObjectId holds the object itself.
' Before an object changes, DBObject.Modif() lets the active transaction keep a copy of its state, so
' that an aborted transaction puts it back (see Transaction in DatabaseServices.Database.vb).

Imports System.Reflection
Imports Teigha.Geometry
Imports Erreur = Teigha.Runtime.Exception
Imports Statut = Teigha.Runtime.ErrorStatus

Namespace Teigha.DatabaseServices

    ''' <summary>
    ''' Defines the object model that a Database holds: each object knows its database, handle,
    ''' owner and erased flag, and an ObjectId wraps a direct reference to the object.
    ''' ObjectId.Ouvrir refuses null and erased ids and calls DBObject.Modif when opening for write.
    ''' Every setter also calls Modif first, so the database can keep an Instantane copy and later
    ''' put it back with Restaurer. Entities give their size through CalculerEtendue, and block
    ''' references and definitions build their boxes from those of their entities.
    ''' </summary>
    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
        ForNotify = 2
    End Enum

    Public Enum FileOpenMode
        OpenForReadAndReadShare = 1
        OpenForReadAndWriteNoShare = 2
        OpenForReadAndAllShare = 3
        OpenTryForReadShare = 4
    End Enum

    ''' <summary>DWG file versions; the stand-in writes the name into its file and reads it back.</summary>
    Public Enum DwgVersion
        AC1014 = 21
        AC1015 = 23
        AC1018 = 25
        AC1021 = 27
        AC1024 = 29
        AC1027 = 31
        AC1032 = 33
    End Enum

    ''' <summary>Database handle of an object, shown in hexadecimal.</summary>
    Public Structure Handle
        Private ReadOnly m_valeur As Long

        Public Sub New(value As Long)
            m_valeur = value
        End Sub

        Friend ReadOnly Property Valeur As Long
            Get
                Return m_valeur
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_valeur.ToString("X")
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Handle AndAlso DirectCast(obj, Handle).m_valeur = m_valeur
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_valeur.GetHashCode()
        End Function
    End Structure

    ''' <summary>Identifies an object of a database. The default value is the null id.</summary>
    Public Structure ObjectId
        Private ReadOnly m_objet As DBObject

        ' Numbers given out by OldIdPtr, so that New ObjectId(IntPtr) finds the object again.
        Private Shared ReadOnly s_pointeurs As New Dictionary(Of Long, WeakReference)
        Private Shared s_dernierPointeur As Long

        Friend Sub New(objet As DBObject)
            m_objet = objet
        End Sub

        ''' <summary>The id whose OldIdPtr is oldId, or the null id.</summary>
        Public Sub New(oldId As IntPtr)
            SyncLock s_pointeurs
                Dim r As WeakReference = Nothing
                If s_pointeurs.TryGetValue(oldId.ToInt64(), r) Then m_objet = TryCast(r.Target, DBObject)
            End SyncLock
        End Sub

        Friend ReadOnly Property Objet As DBObject
            Get
                Return m_objet
            End Get
        End Property

        Public ReadOnly Property IsNull As Boolean
            Get
                Return m_objet Is Nothing
            End Get
        End Property

        Public ReadOnly Property Handle As Handle
            Get
                If m_objet Is Nothing Then Return New Handle(0)
                Return New Handle(m_objet.m_handle)
            End Get
        End Property

        Public ReadOnly Property OldIdPtr As IntPtr
            Get
                If m_objet Is Nothing Then Return IntPtr.Zero
                SyncLock s_pointeurs
                    If m_objet.m_pointeur = 0 Then
                        s_dernierPointeur += 1
                        m_objet.m_pointeur = s_dernierPointeur
                        s_pointeurs(s_dernierPointeur) = New WeakReference(m_objet)
                    End If
                    Return New IntPtr(m_objet.m_pointeur)
                End SyncLock
            End Get
        End Property

        Public Function GetObject(mode As OpenMode) As DBObject
            Return Ouvrir(mode, False)
        End Function

        ''' <summary>
        ''' forceOpenOnLockedLayer is ignored here, and there are no locked layers, so opening for
        ''' write never fails because of a layer lock; in the SDK an entity on a locked layer cannot
        ''' be opened for write unless this flag is set.
        ''' </summary>
        Public Function GetObject(mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            Return Ouvrir(mode, openErased)
        End Function

        ''' <summary>Opens the object; opening for write lets the active transaction keep its state.</summary>
        Friend Function Ouvrir(mode As OpenMode, ouvrirEfface As Boolean) As DBObject
            If m_objet Is Nothing Then Throw New Erreur(Statut.NullObjectId, "Null object id")
            If m_objet.m_efface AndAlso Not ouvrirEfface Then Throw New Erreur(Statut.WasErased, "Object was erased (" & Handle.ToString() & ")")
            ' The open mode is never enforced afterwards: an object opened ForRead can still be
            ' changed through its setters, and Modif records it all the same, whereas the SDK
            ' raises eNotOpenForWrite when an object opened for read is modified.
            If mode = OpenMode.ForWrite Then m_objet.Modif()
            Return m_objet
        End Function

        Public Shared Operator =(a As ObjectId, b As ObjectId) As Boolean
            Return a.m_objet Is b.m_objet
        End Operator

        Public Shared Operator <>(a As ObjectId, b As ObjectId) As Boolean
            Return a.m_objet IsNot b.m_objet
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is ObjectId AndAlso DirectCast(obj, ObjectId).m_objet Is m_objet
        End Function

        Public Overrides Function GetHashCode() As Integer
            If m_objet Is Nothing Then Return 0
            Return Global.System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(m_objet)
        End Function

        Public Overrides Function ToString() As String
            Return "(" & Handle.ToString() & ")"
        End Function
    End Structure

    ''' <summary>Base of every object of a drawing.</summary>
    Public MustInherit Class DBObject
        Inherits Teigha.GraphicsInterface.Drawable

        Friend m_db As Database
        Friend m_handle As Long
        Friend m_proprietaire As DBObject
        Friend m_efface As Boolean
        Friend m_xdata As List(Of TypedValue)
        Friend m_pointeur As Long

        Friend Sub New()
        End Sub

        Public Overrides ReadOnly Property Id As ObjectId
            Get
                If m_db Is Nothing Then Return New ObjectId()
                Return New ObjectId(Me)
            End Get
        End Property

        Public Overrides ReadOnly Property IsPersistent As Boolean
            Get
                Return m_db IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(m_handle)
            End Get
        End Property

        Public ReadOnly Property Database As Database
            Get
                Return m_db
            End Get
        End Property

        ''' <summary>A copy of the extended data, or Nothing when the object has none.</summary>
        Public ReadOnly Property XData As ResultBuffer
            Get
                If m_xdata Is Nothing OrElse m_xdata.Count = 0 Then Return Nothing
                Return New ResultBuffer(m_xdata.ToArray())
            End Get
        End Property

        Public Sub [Erase]()
            If m_db Is Nothing Then Throw New Erreur(Statut.NotInDatabase, "Object is not in a database")
            If m_efface Then Return
            Modif()
            m_efface = True
            EffacerDependants()
        End Sub

        ''' <summary>Closing an object opened outside a transaction: nothing to do here.</summary>
        Public Sub Close()
        End Sub

        ''' <summary>Objects that go with this one when it is erased (attributes of a reference).</summary>
        Friend Overridable Sub EffacerDependants()
        End Sub

        ''' <summary>Called before every change, so that the active transaction can keep the state.</summary>
        Friend Sub Modif()
            If m_db IsNot Nothing Then m_db.NoterModification(Me)
        End Sub

        ' ----- State copies, for transactions and for copying objects -----

        Private Shared ReadOnly s_champs As New Dictionary(Of Type, FieldInfo())

        Private Shared Function ChampsEtat(t As Type) As FieldInfo()
            SyncLock s_champs
                Dim champs As FieldInfo() = Nothing
                If Not s_champs.TryGetValue(t, champs) Then
                    Dim liste As New List(Of FieldInfo)
                    Dim courant As Type = t
                    Do
                        liste.AddRange(courant.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly))
                        If courant Is GetType(DBObject) Then Exit Do
                        courant = courant.BaseType
                    Loop
                    champs = liste.ToArray()
                    s_champs(t) = champs
                End If
                Return champs
            End SyncLock
        End Function

        Private Shared Function CopieCollection(valeur As Object) As Object
            If valeur Is Nothing Then Return Nothing
            Dim t As Type = valeur.GetType()
            If t.IsGenericType Then
                Dim definition As Type = t.GetGenericTypeDefinition()
                If definition Is GetType(List(Of )) Then Return Activator.CreateInstance(t, valeur)
                If definition Is GetType(Dictionary(Of ,)) Then
                    Return Activator.CreateInstance(t, valeur, t.GetProperty("Comparer").GetValue(valeur, Nothing))
                End If
            End If
            Return valeur
        End Function

        ''' <summary>A detached copy of the object's state (lists and dictionaries copied too).</summary>
        Friend Function Instantane() As DBObject
            Dim copie As DBObject = DirectCast(MemberwiseClone(), DBObject)
            For Each champ In ChampsEtat(Me.GetType())
                Dim valeur As Object = champ.GetValue(copie)
                Dim copieValeur As Object = CopieCollection(valeur)
                If copieValeur IsNot valeur Then champ.SetValue(copie, copieValeur)
            Next
            Return copie
        End Function

        ''' <summary>Puts back the state kept by Instantane.</summary>
        Friend Sub Restaurer(etat As DBObject)
            For Each champ In ChampsEtat(Me.GetType())
                champ.SetValue(Me, champ.GetValue(etat))
            Next
        End Sub

        ''' <summary>A copy of the object that belongs to no database yet.</summary>
        Friend Function CopieDetachee() As DBObject
            Dim copie As DBObject = Instantane()
            copie.m_db = Nothing
            copie.m_handle = 0
            copie.m_proprietaire = Nothing
            copie.m_efface = False
            copie.m_pointeur = 0
            Return copie
        End Function
    End Class

    ''' <summary>Base of the objects drawn in a space or a block definition.</summary>
    Public MustInherit Class Entity
        Inherits DBObject

        Friend m_calque As String = "0"
        Friend m_couleur As Short = 256
        Friend m_visible As Boolean = True

        Friend Sub New()
        End Sub

        ''' <summary>Layer name; a layer the drawing does not have raises eKeyNotFound.</summary>
        Public Property Layer As String
            Get
                Return m_calque
            End Get
            Set(value As String)
                Dim nom As String = value
                If m_db IsNot Nothing Then
                    Dim id As ObjectId = m_db.m_calques.Chercher(value)
                    If id.IsNull Then Throw New Erreur(Statut.KeyNotFound, "Layer not found: " & value)
                    nom = DirectCast(id.Objet, LayerTableRecord).m_nom
                ElseIf String.IsNullOrEmpty(value) Then
                    Throw New Erreur(Statut.InvalidInput, "Empty layer name")
                End If
                Modif()
                m_calque = nom
            End Set
        End Property

        Public Property Color As Teigha.Colors.Color
            Get
                Return Teigha.Colors.Color.DepuisIndex(m_couleur)
            End Get
            Set(value As Teigha.Colors.Color)
                If value Is Nothing Then Throw New Erreur(Statut.InvalidInput, "Null colour")
                Modif()
                m_couleur = value.ColorIndex
            End Set
        End Property

        Public Property ColorIndex As Integer
            Get
                Return m_couleur
            End Get
            Set(value As Integer)
                If value < 0 OrElse value > 256 Then Throw New Erreur(Statut.InvalidInput, "Invalid colour index: " & value)
                Modif()
                m_couleur = CShort(value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                Modif()
                m_visible = value
            End Set
        End Property

        ''' <summary>The box around the entity; an entity with no size raises eInvalidExtents.</summary>
        Public ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim b As Boite = CalculerEtendue()
                If b Is Nothing OrElse b.Vide Then Throw New Erreur(Statut.InvalidExtents, "Invalid extents")
                Return b.EnEtendue()
            End Get
        End Property

        Public Sub TransformBy(transform As Matrix3d)
            Modif()
            Transformer(transform)
        End Sub

        Friend Overridable Function CalculerEtendue() As Boite
            Return New Boite()
        End Function

        Friend Overridable Sub Transformer(m As Matrix3d)
        End Sub

        Friend Overrides Function CalculerBornes() As Extents3d?
            Dim b As Boite = CalculerEtendue()
            If b Is Nothing OrElse b.Vide Then Return Nothing
            Return b.EnEtendue()
        End Function

        ' Angle and scale that a matrix gives to the X and Y axes.
        Friend Shared Function AngleDe(m As Matrix3d) As Double
            Dim vx As Vector3d = m * New Vector3d(1, 0, 0)
            Return Math.Atan2(vx.Y, vx.X)
        End Function

        Friend Shared Function EchelleDe(m As Matrix3d, axe As Integer) As Double
            Dim v As Vector3d = m * If(axe = 0, New Vector3d(1, 0, 0), If(axe = 1, New Vector3d(0, 1, 0), New Vector3d(0, 0, 1)))
            Return v.Longueur
        End Function

        ''' <summary>Box of a rectangle of width l and height h at p, turned by angle about p.</summary>
        Friend Shared Function BoiteRectangle(p As Point3d, l As Double, h As Double, angle As Double) As Boite
            Dim b As New Boite()
            Dim r As Matrix3d = Matrix3d.RotationZ(angle, p)
            b.Ajouter(r * p)
            b.Ajouter(r * New Point3d(p.X + l, p.Y, p.Z))
            b.Ajouter(r * New Point3d(p.X, p.Y + h, p.Z))
            b.Ajouter(r * New Point3d(p.X + l, p.Y + h, p.Z))
            Return b
        End Function
    End Class

    ''' <summary>Single-line text. Its box is estimated from the text length and height.</summary>
    Public Class DBText
        Inherits Entity

        Friend m_texte As String = ""
        Friend m_position As Point3d
        Friend m_hauteur As Double = 2.5
        Friend m_rotation As Double

        Friend Sub New()
        End Sub

        Public Property TextString As String
            Get
                Return m_texte
            End Get
            Set(value As String)
                Modif()
                m_texte = If(value, "")
            End Set
        End Property

        Public Property Position As Point3d
            Get
                Return m_position
            End Get
            Set(value As Point3d)
                Modif()
                m_position = value
            End Set
        End Property

        ''' <summary>Texts are kept left-aligned at Position, so there is nothing to recompute.</summary>
        Public Sub AdjustAlignment(alignmentDb As Database)
        End Sub

        Friend Overrides Function CalculerEtendue() As Boite
            Dim largeur As Double = Math.Max(1, m_texte.Length) * m_hauteur * 0.6
            Return BoiteRectangle(m_position, largeur, m_hauteur, m_rotation)
        End Function

        Friend Overrides Sub Transformer(m As Matrix3d)
            m_position = m * m_position
            m_rotation += AngleDe(m)
            m_hauteur *= EchelleDe(m, 1)
        End Sub
    End Class

    ''' <summary>Attribute definition of a block: tag, prompt and default text.</summary>
    Public Class AttributeDefinition
        Inherits DBText

        Friend m_tag As String = ""
        Friend m_invite As String = ""
        Friend m_invisible As Boolean

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Tag is read-only in this stub, while the SDK's AttributeDefinition lets the tag be set.
        ''' </summary>
        Public ReadOnly Property Tag As String
            Get
                Return m_tag
            End Get
        End Property

        ''' <summary>
        ''' Prompt is read-only here, while in the SDK it can be set.
        ''' </summary>
        Public ReadOnly Property Prompt As String
            Get
                Return m_invite
            End Get
        End Property
    End Class

    ''' <summary>Attribute of a block reference: a tag and its text.</summary>
    Public Class AttributeReference
        Inherits DBText

        Friend m_tag As String = ""
        Friend m_invisible As Boolean

        Public Sub New()
        End Sub

        Public Property Tag As String
            Get
                Return m_tag
            End Get
            Set(value As String)
                Modif()
                m_tag = If(value, "")
            End Set
        End Property

        ''' <summary>Takes tag, default text, height, layer and colour from the definition, placed by transform.</summary>
        Public Sub SetAttributeFromBlock(attributeDefinition As AttributeDefinition, transform As Matrix3d)
            If attributeDefinition Is Nothing Then Throw New Erreur(Statut.InvalidInput, "Null attribute definition")
            Modif()
            m_tag = attributeDefinition.m_tag
            m_texte = attributeDefinition.m_texte
            m_position = transform * attributeDefinition.m_position
            m_hauteur = attributeDefinition.m_hauteur * EchelleDe(transform, 1)
            m_rotation = attributeDefinition.m_rotation + AngleDe(transform)
            m_calque = attributeDefinition.m_calque
            m_couleur = attributeDefinition.m_couleur
            m_visible = attributeDefinition.m_visible
            m_invisible = attributeDefinition.m_invisible
        End Sub
    End Class

    ''' <summary>Multi-line text; lines are separated by "\P" or a line break.</summary>
    Public Class MText
        Inherits Entity

        Friend m_contenu As String = ""
        Friend m_position As Point3d
        Friend m_hauteur As Double = 2.5
        Friend m_rotation As Double

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Contents has no setter in this stub, while the SDK's MText lets the contents be set.
        ''' </summary>
        Public ReadOnly Property Contents As String
            Get
                Return m_contenu
            End Get
        End Property

        Friend Overrides Function CalculerEtendue() As Boite
            Dim lignes As String() = m_contenu.Replace("\P", vbLf).Split(ControlChars.Lf)
            Dim plusLongue As Integer = 1
            For Each l In lignes
                plusLongue = Math.Max(plusLongue, l.Length)
            Next
            Dim hauteurTotale As Double = lignes.Length * m_hauteur * 1.5
            ' The insertion point is the top-left corner.
            Return BoiteRectangle(New Point3d(m_position.X, m_position.Y - hauteurTotale, m_position.Z), plusLongue * m_hauteur * 0.6, hauteurTotale, m_rotation)
        End Function

        Friend Overrides Sub Transformer(m As Matrix3d)
            m_position = m * m_position
            m_rotation += AngleDe(m)
            m_hauteur *= EchelleDe(m, 1)
        End Sub
    End Class

    ''' <summary>Paper-space viewport: a window of CenterPoint/Width/Height showing model space around ViewCenter.</summary>
    Public Class Viewport
        Inherits Entity

        Friend m_centre As Point3d
        Friend m_largeur As Double = 297
        Friend m_hauteur As Double = 210
        Friend m_centreVue As Point2d
        Friend m_hauteurVue As Double = 210
        Friend m_verrouille As Boolean
        Friend m_numero As Integer = 2

        Friend Sub New()
        End Sub

        Public Property Locked As Boolean
            Get
                Return m_verrouille
            End Get
            Set(value As Boolean)
                Modif()
                m_verrouille = value
            End Set
        End Property

        Public Property ViewCenter As Point2d
            Get
                Return m_centreVue
            End Get
            Set(value As Point2d)
                Modif()
                m_centreVue = value
            End Set
        End Property

        ''' <summary>Paper units per model unit: Height / view height.</summary>
        Public Property CustomScale As Double
            Get
                If m_hauteurVue <= 0 Then Return 1
                Return m_hauteur / m_hauteurVue
            End Get
            Set(value As Double)
                If Not (value > 0) OrElse Double.IsInfinity(value) Then Throw New Erreur(Statut.InvalidInput, "Invalid viewport scale")
                Modif()
                m_hauteurVue = m_hauteur / value
            End Set
        End Property

        Public ReadOnly Property Width As Double
            Get
                Return m_largeur
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return m_hauteur
            End Get
        End Property

        ''' <summary>1 for the paper-space viewport of a layout, 2 and more for the windows on model space.</summary>
        Public ReadOnly Property Number As Integer
            Get
                Return m_numero
            End Get
        End Property

        Friend Overrides Function CalculerEtendue() As Boite
            Dim b As New Boite()
            b.Ajouter(New Point3d(m_centre.X - m_largeur / 2, m_centre.Y - m_hauteur / 2, m_centre.Z))
            b.Ajouter(New Point3d(m_centre.X + m_largeur / 2, m_centre.Y + m_hauteur / 2, m_centre.Z))
            Return b
        End Function

        Friend Overrides Sub Transformer(m As Matrix3d)
            m_centre = m * m_centre
        End Sub
    End Class

    ''' <summary>Raster image placed at a point, one drawing unit per pixel.</summary>
    Public Class RasterImage
        Inherits Entity

        Friend m_position As Point3d
        Friend m_largeurImage As Double
        Friend m_hauteurImage As Double

        Friend Sub New()
        End Sub

        Public ReadOnly Property ImageWidth As Double
            Get
                Return m_largeurImage
            End Get
        End Property

        Public ReadOnly Property ImageHeight As Double
            Get
                Return m_hauteurImage
            End Get
        End Property

        Friend Overrides Function CalculerEtendue() As Boite
            Return BoiteRectangle(m_position, m_largeurImage, m_hauteurImage, 0)
        End Function

        Friend Overrides Sub Transformer(m As Matrix3d)
            m_position = m * m_position
        End Sub
    End Class

    ''' <summary>An insertion of a block definition, with its attributes and dynamic-block values.</summary>
    Public Class BlockReference
        Inherits Entity

        Friend m_position As Point3d
        Friend m_rotation As Double
        Friend m_echelle As New Scale3d(1, 1, 1)
        Friend m_definition As ObjectId
        Friend m_attributs As New List(Of ObjectId)
        Friend m_valeursDyn As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(position As Point3d, blockTableRecord As ObjectId)
            m_position = position
            m_definition = blockTableRecord
        End Sub

        Friend ReadOnly Property Definition As BlockTableRecord
            Get
                Return TryCast(m_definition.Objet, BlockTableRecord)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Dim d As BlockTableRecord = Definition
                Return If(d Is Nothing, "", d.m_nom)
            End Get
        End Property

        ''' <summary>Moving the reference does not move its attributes (TransformBy does).</summary>
        Public Property Position As Point3d
            Get
                Return m_position
            End Get
            Set(value As Point3d)
                Modif()
                m_position = value
            End Set
        End Property

        Public Property Rotation As Double
            Get
                Return m_rotation
            End Get
            Set(value As Double)
                Modif()
                m_rotation = value
            End Set
        End Property

        ''' <summary>A zero or non-finite factor raises eInvalidInput.</summary>
        Public Property ScaleFactors As Scale3d
            Get
                Return m_echelle
            End Get
            Set(value As Scale3d)
                For Each f In {value.X, value.Y, value.Z}
                    If f = 0 OrElse Double.IsNaN(f) OrElse Double.IsInfinity(f) Then Throw New Erreur(Statut.InvalidInput, "Invalid scale factor")
                Next
                Modif()
                m_echelle = value
            End Set
        End Property

        ''' <summary>Block space to the reference's space: base point, scale, rotation, then position.</summary>
        Public ReadOnly Property BlockTransform As Matrix3d
            Get
                Dim origine As Point3d = If(Definition Is Nothing, New Point3d(), Definition.m_origine)
                Return Matrix3d.Displacement(m_position.GetAsVector()) * Matrix3d.RotationZ(m_rotation, New Point3d()) *
                    Matrix3d.Echelle(m_echelle.X, m_echelle.Y, m_echelle.Z) * Matrix3d.Displacement(-origine.GetAsVector())
            End Get
        End Property

        Public ReadOnly Property BlockTableRecord As ObjectId
            Get
                Return m_definition
            End Get
        End Property

        ''' <summary>Definitions are never made anonymous here, so this is BlockTableRecord.</summary>
        Public ReadOnly Property DynamicBlockTableRecord As ObjectId
            Get
                Return m_definition
            End Get
        End Property

        ''' <summary>True when the definition declares dynamic properties.</summary>
        Public ReadOnly Property IsDynamicBlock As Boolean
            Get
                Dim d As BlockTableRecord = Definition
                Return d IsNot Nothing AndAlso d.m_proprietesDyn.Count > 0
            End Get
        End Property

        Public ReadOnly Property AttributeCollection As AttributeCollection
            Get
                Return New AttributeCollection(Me)
            End Get
        End Property

        Public ReadOnly Property DynamicBlockReferencePropertyCollection As DynamicBlockReferencePropertyCollection
            Get
                Return New DynamicBlockReferencePropertyCollection(Me)
            End Get
        End Property

        ''' <summary>
        ''' Adds to the space holding this reference a copy of each entity of the definition, placed
        ''' by BlockTransform. Attribute definitions are left out; each attribute of the reference
        ''' becomes a plain text. The reference itself stays (the caller erases it).
        ''' </summary>
        Public Sub ExplodeGeometryToOwnerSpace()
            Dim espace As BlockTableRecord = TryCast(m_proprietaire, BlockTableRecord)
            If espace Is Nothing OrElse m_db Is Nothing Then Throw New Erreur(Statut.NotInDatabase, "Reference is not in a space")
            Dim d As BlockTableRecord = Definition
            Dim m As Matrix3d = BlockTransform
            If d IsNot Nothing Then
                For Each oid As ObjectId In d.m_entites.ToArray()
                    Dim e As Entity = TryCast(oid.Objet, Entity)
                    If e Is Nothing OrElse e.m_efface OrElse TypeOf e Is AttributeDefinition Then Continue For
                    m_db.CopierEntite(e, espace, m)
                Next
            End If
            For Each oid As ObjectId In m_attributs.ToArray()
                Dim a As AttributeReference = TryCast(oid.Objet, AttributeReference)
                If a Is Nothing OrElse a.m_efface OrElse a.m_invisible Then Continue For
                Dim t As New DBText() With {.m_texte = a.m_texte, .m_position = a.m_position, .m_hauteur = a.m_hauteur,
                    .m_rotation = a.m_rotation, .m_calque = a.m_calque, .m_couleur = a.m_couleur, .m_visible = a.m_visible}
                espace.AppendEntity(t)
            Next
        End Sub

        Friend Overrides Sub EffacerDependants()
            For Each oid As ObjectId In m_attributs
                If oid.Objet IsNot Nothing AndAlso Not oid.Objet.m_efface Then oid.Objet.Erase()
            Next
        End Sub

        Friend Overrides Function CalculerEtendue() As Boite
            Dim b As New Boite()
            Dim d As BlockTableRecord = Definition
            Dim e As Extents3d? = If(d Is Nothing, Nothing, d.EtendueDefinition())
            If e.HasValue Then
                Dim x As Extents3d = e.Value
                x.TransformBy(BlockTransform)
                b.Ajouter(x)
            Else
                b.Ajouter(m_position)
                b.Ajouter(New Point3d(m_position.X + 1, m_position.Y + 1, m_position.Z))
            End If
            Return b
        End Function

        Friend Overrides Sub Transformer(m As Matrix3d)
            m_position = m * m_position
            m_rotation += AngleDe(m)
            m_echelle = New Scale3d(m_echelle.X * EchelleDe(m, 0), m_echelle.Y * EchelleDe(m, 1), m_echelle.Z * EchelleDe(m, 2))
            For Each oid As ObjectId In m_attributs
                Dim a As Entity = TryCast(oid.Objet, Entity)
                If a IsNot Nothing AndAlso Not a.m_efface Then a.TransformBy(m)
            Next
        End Sub
    End Class

    ''' <summary>The attributes of a block reference, as object ids (erased ones left out).</summary>
    Public Class AttributeCollection
        Implements IEnumerable(Of ObjectId)

        Private ReadOnly m_reference As BlockReference

        Friend Sub New(reference As BlockReference)
            m_reference = reference
        End Sub

        Private Function Liste() As List(Of ObjectId)
            Return m_reference.m_attributs.Where(Function(id) id.Objet IsNot Nothing AndAlso Not id.Objet.m_efface).ToList()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Liste().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ObjectId
            Get
                Dim l As List(Of ObjectId) = Liste()
                If index < 0 OrElse index >= l.Count Then Throw New Erreur(Statut.InvalidIndex, "Attribute index out of range: " & index)
                Return l(index)
            End Get
        End Property

        ''' <summary>Adds the attribute to the reference and to its drawing.</summary>
        Public Function AppendAttribute(attributeReference As AttributeReference) As ObjectId
            If attributeReference Is Nothing Then Throw New Erreur(Statut.InvalidInput, "Null attribute")
            If m_reference.m_db Is Nothing Then Throw New Erreur(Statut.NotInDatabase, "Block reference is not in a database")
            If attributeReference.m_db IsNot Nothing Then Throw New Erreur(Statut.InvalidInput, "Attribute is already in a database")
            Dim id As ObjectId = m_reference.m_db.Enregistrer(attributeReference, m_reference)
            m_reference.Modif()
            m_reference.m_attributs.Add(id)
            Return id
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return Liste().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A dynamic property declared by a block definition (kept as read from the drawing).</summary>
    Friend Class DefinitionProprieteDyn
        Friend Nom As String
        Friend Code As Short
        Friend Defaut As Object
        Friend Permises As New List(Of Object)

        ''' <summary>Converts a value to the property's type (1 text, 40 real, 70 short, 90 integer).</summary>
        Friend Function Convertir(valeur As Object) As Object
            If valeur Is Nothing Then Return Nothing
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Select Case Code
                Case 1 : Return Convert.ToString(valeur, inv)
                Case 40 : Return Convert.ToDouble(valeur, inv)
                Case 70 : Return Convert.ToInt16(valeur, inv)
                Case 90 : Return Convert.ToInt32(valeur, inv)
            End Select
            Return valeur
        End Function
    End Class

    ''' <summary>Dynamic-block properties of a reference, from its definition.</summary>
    Public Class DynamicBlockReferencePropertyCollection
        Inherits Teigha.Runtime.DisposableWrapper
        Implements IEnumerable

        Private ReadOnly m_proprietes As New List(Of DynamicBlockReferenceProperty)

        Friend Sub New(reference As BlockReference)
            Dim d As BlockTableRecord = reference.Definition
            If d Is Nothing Then Return
            For Each def In d.m_proprietesDyn
                m_proprietes.Add(New DynamicBlockReferenceProperty(reference, def))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_proprietes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As DynamicBlockReferenceProperty
            Get
                If index < 0 OrElse index >= m_proprietes.Count Then Throw New Erreur(Statut.InvalidIndex, "Property index out of range: " & index)
                Return m_proprietes(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_proprietes.GetEnumerator()
        End Function
    End Class

    ''' <summary>One dynamic property of a reference: its value, or the definition's default.</summary>
    Public Class DynamicBlockReferenceProperty
        Private ReadOnly m_reference As BlockReference
        Private ReadOnly m_def As DefinitionProprieteDyn

        Friend Sub New(reference As BlockReference, def As DefinitionProprieteDyn)
            m_reference = reference
            m_def = def
        End Sub

        Public ReadOnly Property PropertyName As String
            Get
                Return m_def.Nom
            End Get
        End Property

        ''' <summary>1 text (visibility states), 40 real (distances), 70 short, 90 integer.</summary>
        Public ReadOnly Property PropertyTypeCode As Short
            Get
                Return m_def.Code
            End Get
        End Property

        ''' <summary>Setting a value outside the allowed values raises eInvalidInput.</summary>
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                If m_reference.m_valeursDyn.TryGetValue(m_def.Nom, v) Then Return v
                Return m_def.Defaut
            End Get
            Set(value As Object)
                Dim v As Object
                Try
                    v = m_def.Convertir(value)
                Catch ex As Global.System.Exception
                    Throw New Erreur(Statut.InvalidInput, "Invalid value for " & m_def.Nom)
                End Try
                If m_def.Permises.Count > 0 Then
                    Dim trouve As Object = m_def.Permises.FirstOrDefault(Function(p) String.Equals(Convert.ToString(p, Globalization.CultureInfo.InvariantCulture),
                                                                                                    Convert.ToString(v, Globalization.CultureInfo.InvariantCulture), StringComparison.OrdinalIgnoreCase))
                    If trouve Is Nothing Then Throw New Erreur(Statut.InvalidInput, "Value not allowed for " & m_def.Nom & ": " & Convert.ToString(value))
                    v = trouve
                End If
                m_reference.Modif()
                m_reference.m_valeursDyn(m_def.Nom) = v
            End Set
        End Property

        Public Function GetAllowedValues() As Object()
            Return m_def.Permises.ToArray()
        End Function
    End Class

    ' ----- Symbol tables and their records -----

    ''' <summary>Base of named records (block definitions, layers, views). Names are unique, ignoring case.</summary>
    Public MustInherit Class SymbolTableRecord
        Inherits DBObject

        Friend m_nom As String = ""

        Friend Sub New()
        End Sub

        Public Property Name As String
            Get
                Return m_nom
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then Throw New Erreur(Statut.InvalidInput, "Empty name")
                Dim table As SymbolTable = TryCast(m_proprietaire, SymbolTable)
                If table IsNot Nothing Then
                    Dim autre As ObjectId = table.Chercher(value)
                    If Not autre.IsNull AndAlso autre.Objet IsNot Me Then Throw New Erreur(Statut.DuplicateKey, "Duplicate name: " & value)
                End If
                Modif()
                m_nom = value
            End Set
        End Property
    End Class

    ''' <summary>A block definition, model space or a paper space: an ordered list of entities.</summary>
    Public Class BlockTableRecord
        Inherits SymbolTableRecord
        Implements IEnumerable(Of ObjectId)

        Friend m_entites As New List(Of ObjectId)
        Friend m_origine As Point3d
        ' Size of the drawn geometry that the stand-in does not keep (lines, arcs), as read from the file.
        Friend m_tailleDeclaree As Extents3d?
        Friend m_proprietesDyn As New List(Of DefinitionProprieteDyn)
        Friend m_layout As ObjectId
        Friend m_xref As Boolean
        Private m_calculEnCours As Boolean

        Friend Sub New()
        End Sub

        Public Shared ReadOnly Property ModelSpace As String
            Get
                Return "*Model_Space"
            End Get
        End Property

        Public Shared ReadOnly Property PaperSpace As String
            Get
                Return "*Paper_Space"
            End Get
        End Property

        ''' <summary>Adds the entity to this record and to the drawing, giving it its id and handle.</summary>
        Public Function AppendEntity(entity As Entity) As ObjectId
            If entity Is Nothing Then Throw New Erreur(Statut.InvalidInput, "Null entity")
            If m_db Is Nothing Then Throw New Erreur(Statut.NotInDatabase, "Block table record is not in a database")
            If entity.m_db IsNot Nothing Then Throw New Erreur(Statut.InvalidInput, "Entity is already in a database")
            Dim id As ObjectId = m_db.Enregistrer(entity, Me)
            Modif()
            m_entites.Add(id)
            Return id
        End Function

        ''' <summary>Enumerates the entities present now, skipping erased ones.</summary>
        Public Function GetEnumerator() As BlockTableRecordEnumerator
            Return New BlockTableRecordEnumerator(m_entites.ToArray())
        End Function

        Private Function GetEnumerator1() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return GetEnumerator()
        End Function

        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public ReadOnly Property LayoutId As ObjectId
            Get
                Return m_layout
            End Get
        End Property

        Public ReadOnly Property IsFromExternalReference As Boolean
            Get
                Return m_xref
            End Get
        End Property

        Public ReadOnly Property HasAttributeDefinitions As Boolean
            Get
                Return m_entites.Any(Function(id) TypeOf id.Objet Is AttributeDefinition AndAlso Not id.Objet.m_efface)
            End Get
        End Property

        ''' <summary>
        ''' Box of the definition in block space: the declared size and the entities other than
        ''' attribute definitions; failing that the attribute definitions; Nothing when empty.
        ''' </summary>
        Friend Function EtendueDefinition() As Extents3d?
            If m_calculEnCours Then Return Nothing
            m_calculEnCours = True
            Try
                Dim b As New Boite()
                If m_tailleDeclaree.HasValue Then b.Ajouter(m_tailleDeclaree.Value)
                Dim attributs As New Boite()
                For Each oid As ObjectId In m_entites
                    Dim e As Entity = TryCast(oid.Objet, Entity)
                    If e Is Nothing OrElse e.m_efface Then Continue For
                    Dim be As Boite = e.CalculerEtendue()
                    If be Is Nothing OrElse be.Vide Then Continue For
                    If TypeOf e Is AttributeDefinition Then
                        attributs.Ajouter(be.EnEtendue())
                    Else
                        b.Ajouter(be.EnEtendue())
                    End If
                Next
                If b.Vide Then b = attributs
                If b.Vide Then Return Nothing
                Return b.EnEtendue()
            Finally
                m_calculEnCours = False
            End Try
        End Function

        Friend Overrides Function CalculerBornes() As Extents3d?
            Return EtendueDefinition()
        End Function
    End Class

    ''' <summary>Enumerator over the entities of a block table record (erased ones skipped).</summary>
    Public Class BlockTableRecordEnumerator
        Implements IEnumerator(Of ObjectId)

        Private ReadOnly m_ids As ObjectId()
        Private m_index As Integer = -1

        Friend Sub New(ids As ObjectId())
            m_ids = ids
        End Sub

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Do
                m_index += 1
                If m_index >= m_ids.Length Then Return False
                Dim o As DBObject = m_ids(m_index).Objet
                If o IsNot Nothing AndAlso Not o.m_efface Then Return True
            Loop
        End Function

        Public ReadOnly Property Current As ObjectId Implements IEnumerator(Of ObjectId).Current
            Get
                If m_index < 0 OrElse m_index >= m_ids.Length Then Throw New InvalidOperationException("No current object")
                Return m_ids(m_index)
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Sub Reset() Implements IEnumerator.Reset
            m_index = -1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class LayerTableRecord
        Inherits SymbolTableRecord

        Friend m_eteint As Boolean
        Friend m_gele As Boolean
        Friend m_couleurCalque As Short = 7

        Friend Sub New()
        End Sub

        Public Property IsOff As Boolean
            Get
                Return m_eteint
            End Get
            Set(value As Boolean)
                Modif()
                m_eteint = value
            End Set
        End Property

        Public Property IsFrozen As Boolean
            Get
                Return m_gele
            End Get
            Set(value As Boolean)
                Modif()
                m_gele = value
            End Set
        End Property
    End Class

    ''' <summary>Saved model-space view ("*Active"), written by AbstractViewportData.SetView.</summary>
    Public Class ViewportTableRecord
        Inherits SymbolTableRecord

        Friend m_centreVue As Point2d
        Friend m_hauteurVue As Double = 297
        Friend m_largeurVue As Double = 420

        Friend Sub New()
        End Sub
    End Class

    ''' <summary>Base of the symbol tables: records by name (ignoring case), enumerated as ids.</summary>
    Public MustInherit Class SymbolTable
        Inherits DBObject
        Implements IEnumerable(Of ObjectId)

        Friend m_enregistrements As New List(Of ObjectId)

        Friend Sub New()
        End Sub

        ''' <summary>Id of the record with this name; an unknown name raises eKeyNotFound.</summary>
        Default Public ReadOnly Property Item(key As String) As ObjectId
            Get
                Dim id As ObjectId = Chercher(key)
                If id.IsNull Then Throw New Erreur(Statut.KeyNotFound, "Key not found: " & key)
                Return id
            End Get
        End Property

        Friend Function Chercher(nom As String) As ObjectId
            If nom Is Nothing Then Return New ObjectId()
            For Each oid As ObjectId In m_enregistrements
                Dim r As SymbolTableRecord = DirectCast(oid.Objet, SymbolTableRecord)
                If Not r.m_efface AndAlso String.Equals(r.m_nom, nom, StringComparison.OrdinalIgnoreCase) Then Return oid
            Next
            Return New ObjectId()
        End Function

        Friend Function Ajouter(enregistrement As SymbolTableRecord, Optional handle As Long = 0) As ObjectId
            If Not Chercher(enregistrement.m_nom).IsNull Then Throw New Erreur(Statut.DuplicateKey, "Duplicate name: " & enregistrement.m_nom)
            Dim id As ObjectId = m_db.Enregistrer(enregistrement, Me, handle)
            Modif()
            m_enregistrements.Add(id)
            Return id
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return New BlockTableRecordEnumerator(m_enregistrements.ToArray())
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class BlockTable
        Inherits SymbolTable

        Friend Sub New()
        End Sub
    End Class

    Public Class LayerTable
        Inherits SymbolTable

        Friend Sub New()
        End Sub
    End Class

    Public Class ViewportTable
        Inherits SymbolTable

        Friend Sub New()
        End Sub
    End Class

    ' ----- Dictionaries and layouts -----

    Public Structure DBDictionaryEntry
        Private ReadOnly m_cle As String
        Private ReadOnly m_valeur As ObjectId

        Friend Sub New(key As String, value As ObjectId)
            m_cle = key
            m_valeur = value
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return m_cle
            End Get
        End Property

        Public ReadOnly Property Value As ObjectId
            Get
                Return m_valeur
            End Get
        End Property
    End Structure

    ''' <summary>Objects by name (ignoring case), in the order they were added.</summary>
    Public Class DBDictionary
        Inherits DBObject
        Implements IEnumerable(Of DBDictionaryEntry)

        Friend m_entrees As New List(Of DBDictionaryEntry)

        Friend Sub New()
        End Sub

        Private Function Indice(cle As String) As Integer
            Return m_entrees.FindIndex(Function(e) String.Equals(e.Key, cle, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Function Chercher(cle As String) As ObjectId
            Dim i As Integer = Indice(cle)
            Return If(i < 0, New ObjectId(), m_entrees(i).Value)
        End Function

        Friend Sub Definir(cle As String, valeur As ObjectId)
            Modif()
            Dim i As Integer = Indice(cle)
            If i < 0 Then
                m_entrees.Add(New DBDictionaryEntry(cle, valeur))
            Else
                m_entrees(i) = New DBDictionaryEntry(cle, valeur)
            End If
        End Sub

        Friend Sub Retirer(cle As String)
            Dim i As Integer = Indice(cle)
            If i < 0 Then Return
            Modif()
            m_entrees.RemoveAt(i)
        End Sub

        Friend Sub Renommer(ancienne As String, nouvelle As String)
            Dim i As Integer = Indice(ancienne)
            If i < 0 Then Return
            Modif()
            m_entrees(i) = New DBDictionaryEntry(nouvelle, m_entrees(i).Value)
        End Sub

        ''' <summary>Enumerates the entries present now, skipping erased objects.</summary>
        Public Function GetEnumerator() As IEnumerator(Of DBDictionaryEntry) Implements IEnumerable(Of DBDictionaryEntry).GetEnumerator
            Return m_entrees.Where(Function(e) e.Value.Objet IsNot Nothing AndAlso Not e.Value.Objet.m_efface).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Plot settings of a layout; only the plot style sheet is kept.</summary>
    Public Class PlotSettings
        Inherits DBObject

        Friend m_feuilleStyle As String = ""

        Friend Sub New()
        End Sub
    End Class

    ''' <summary>A layout ("Model" or a paper layout): a name, a tab position and its space.</summary>
    Public Class Layout
        Inherits PlotSettings

        Friend m_nom As String = ""
        Friend m_ordre As Integer
        Friend m_bloc As ObjectId

        Friend Sub New()
        End Sub

        Public ReadOnly Property TabOrder As Integer
            Get
                Return m_ordre
            End Get
        End Property

        Public ReadOnly Property BlockTableRecordId As ObjectId
            Get
                Return m_bloc
            End Get
        End Property

        Friend ReadOnly Property Espace As BlockTableRecord
            Get
                Return TryCast(m_bloc.Objet, BlockTableRecord)
            End Get
        End Property

        ''' <summary>The viewports of the layout's space, in drawing order.</summary>
        Public Function GetViewports() As ObjectIdCollection
            Dim c As New ObjectIdCollection()
            If Espace IsNot Nothing Then
                For Each oid As ObjectId In Espace.m_entites
                    If TypeOf oid.Objet Is Viewport AndAlso Not oid.Objet.m_efface Then c.Add(oid)
                Next
            End If
            Return c
        End Function

        ''' <summary>Box of the layout's entities; (0,0,0)-(0,0,0) when it has none.</summary>
        Public ReadOnly Property Extents As Extents3d
            Get
                Dim b As New Boite()
                If Espace IsNot Nothing Then
                    For Each oid As ObjectId In Espace.m_entites
                        Dim e As Entity = TryCast(oid.Objet, Entity)
                        If e Is Nothing OrElse e.m_efface Then Continue For
                        Dim be As Boite = e.CalculerEtendue()
                        If be IsNot Nothing AndAlso Not be.Vide Then b.Ajouter(be.EnEtendue())
                    Next
                End If
                If b.Vide Then Return New Extents3d()
                Return b.EnEtendue()
            End Get
        End Property

        ''' <summary>
        ''' The viewport last made active: the paper viewport (Number 1), as no window on model space is
        ''' ever entered here; else the first viewport.
        ''' </summary>
        Public ReadOnly Property CurrentViewportId As ObjectId
            Get
                Dim ids As ObjectIdCollection = GetViewports()
                For Each oid As ObjectId In ids
                    If DirectCast(oid.Objet, Viewport).m_numero = 1 Then Return oid
                Next
                If ids.Count > 0 Then Return ids.First()
                Return New ObjectId()
            End Get
        End Property
    End Class

    Public Class ObjectIdCollection
        Implements IEnumerable(Of ObjectId)

        Private ReadOnly m_ids As New List(Of ObjectId)

        Public Sub New()
        End Sub

        Public Function Add(value As ObjectId) As Integer
            m_ids.Add(value)
            Return m_ids.Count - 1
        End Function

        Public Function Contains(value As ObjectId) As Boolean
            Return m_ids.Contains(value)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return m_ids.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return m_ids.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ' ----- Extended data -----

    ''' <summary>One item of extended data: a group code and a value.</summary>
    Public Structure TypedValue
        Private ReadOnly m_code As Short
        Private ReadOnly m_valeur As Object

        ''' <summary>
        ''' This constructor is Friend here, so code outside the stub cannot build a TypedValue,
        ''' while the SDK's TypedValue(typeCode, value) constructor is public.
        ''' </summary>
        Friend Sub New(typeCode As Integer, value As Object)
            m_code = CShort(typeCode)
            m_valeur = value
        End Sub

        Public ReadOnly Property TypeCode As Short
            Get
                Return m_code
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                Return m_valeur
            End Get
        End Property
    End Structure

    Public Class ResultBuffer
        Inherits Teigha.Runtime.DisposableWrapper
        Implements IEnumerable(Of TypedValue)

        Friend ReadOnly Valeurs As New List(Of TypedValue)

        ''' <summary>
        ''' This constructor is Friend, so code outside the stub cannot make its own ResultBuffer,
        ''' while the SDK's ResultBuffer has public constructors.
        ''' </summary>
        Friend Sub New(ParamArray values As TypedValue())
            If values IsNot Nothing Then Valeurs.AddRange(values)
        End Sub

        Public Function GetEnumerator() As ResultBufferEnumerator
            Return New ResultBufferEnumerator(Valeurs.ToArray())
        End Function

        Private Function GetEnumerator1() As IEnumerator(Of TypedValue) Implements IEnumerable(Of TypedValue).GetEnumerator
            Return GetEnumerator()
        End Function

        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ResultBufferEnumerator
        Implements IEnumerator(Of TypedValue)

        Private ReadOnly m_valeurs As TypedValue()
        Private m_index As Integer = -1

        Friend Sub New(valeurs As TypedValue())
            m_valeurs = valeurs
        End Sub

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            If m_index < m_valeurs.Length Then m_index += 1
            Return m_index < m_valeurs.Length
        End Function

        Public ReadOnly Property Current As TypedValue Implements IEnumerator(Of TypedValue).Current
            Get
                If m_index < 0 OrElse m_index >= m_valeurs.Length Then Throw New InvalidOperationException("No current value")
                Return m_valeurs(m_index)
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Sub Reset() Implements IEnumerator.Reset
            m_index = -1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
