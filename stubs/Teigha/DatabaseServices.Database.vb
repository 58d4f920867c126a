' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.DatabaseServices, part 2:
' the Database (its objects by handle, reading and saving, block import), transactions with
' roll-back, the working database, the layout manager and the plot style validator. This is a plain
' stand-in, written from the calls the program makes. It is not the real SDK.

Imports System.Collections.Specialized
Imports System.IO
Imports Teigha.Geometry
Imports Erreur = Teigha.Runtime.Exception
Imports Statut = Teigha.Runtime.ErrorStatus

Namespace Teigha.DatabaseServices

    ''' <summary>
    ''' A drawing. It always holds a block table (with "*Model_Space"), a layer table (with "0"), a
    ''' layout dictionary (with "Model") and the named-objects dictionary. New Database() also makes
    ''' one paper layout, "Layout1"; ReadDwgFile replaces everything with the file's content.
    ''' Disposing it does not clear it: the program disposes databases it keeps using.
    ''' </summary>
    Public NotInheritable Class Database
        Inherits Teigha.Runtime.RXObject

        Friend m_objets As New Dictionary(Of Long, DBObject)
        Friend m_graine As Long = 1
        Friend m_pile As New List(Of Transaction)
        Friend m_blocs As BlockTable
        Friend m_calques As LayerTable
        Friend m_vports As ViewportTable
        Friend m_dicoNomme As DBDictionary
        Friend m_dicoLayouts As DBDictionary
        Friend m_vueActive As ViewportTableRecord
        Friend m_layoutCourant As String = "Model"
        Friend m_nomFichier As String = ""
        Friend m_version As DwgVersion = DwgVersion.AC1032
        Private ReadOnly m_tm As TransactionManager

        Public Sub New()
            Me.New(True, False)
        End Sub

        ''' <summary>
        ''' Both arguments are ignored in this stub, so every new database gets the default drawing.
        ''' In Teigha, buildDefaultDrawing False gives an empty database meant to be filled by
        ''' ReadDwgFile.
        ''' </summary>
        Public Sub New(buildDefaultDrawing As Boolean, noDocument As Boolean)
            m_tm = New TransactionManager(Me)
            CreerSquelette()
            CompleterDessin()
            ' Like a new drawing of the real product, the default drawing has one paper layout.
            If Not LayoutsTries().Any(Function(l) Not EstModele(l)) Then CreerPresentation("Layout1")
        End Sub

        ' ----- Objects by handle -----

        ''' <summary>Adds an object to the drawing with the given handle (0 = the next free one).</summary>
        Friend Function Enregistrer(objet As DBObject, proprietaire As DBObject, Optional handle As Long = 0) As ObjectId
            If handle <= 0 Then
                handle = m_graine
                m_graine += 1
            ElseIf m_objets.ContainsKey(handle) Then
                Throw New Erreur(Statut.DuplicateKey, "Duplicate handle: " & handle.ToString("X"))
            ElseIf handle >= m_graine Then
                m_graine = handle + 1
            End If
            objet.m_db = Me
            objet.m_handle = handle
            objet.m_proprietaire = proprietaire
            objet.m_efface = False
            m_objets(handle) = objet
            If m_pile.Count > 0 Then m_pile(m_pile.Count - 1).NoterCreation(objet)
            Return New ObjectId(objet)
        End Function

        ''' <summary>Takes back an object created in an aborted transaction.</summary>
        Friend Sub Retirer(objet As DBObject)
            Dim present As DBObject = Nothing
            If m_objets.TryGetValue(objet.m_handle, present) AndAlso present Is objet Then m_objets.Remove(objet.m_handle)
            objet.m_efface = True
        End Sub

        Friend Sub NoterModification(objet As DBObject)
            If m_pile.Count > 0 Then m_pile(m_pile.Count - 1).NoterModification(objet)
        End Sub

        ' ----- Structure of a drawing -----

        ''' <summary>
        ''' Creates the tables, the dictionaries and the saved view. numeros gives their six handles
        ''' (as written by FormatDessin), so that they keep them from one save to the next.
        ''' </summary>
        Private Sub CreerSquelette(Optional numeros As Long() = Nothing)
            Dim h As Func(Of Integer, Long) = Function(i) If(numeros IsNot Nothing AndAlso i < numeros.Length, numeros(i), 0L)
            m_blocs = New BlockTable()
            Enregistrer(m_blocs, Nothing, h(0))
            m_calques = New LayerTable()
            Enregistrer(m_calques, Nothing, h(1))
            m_vports = New ViewportTable()
            Enregistrer(m_vports, Nothing, h(2))
            m_dicoNomme = New DBDictionary()
            Enregistrer(m_dicoNomme, Nothing, h(3))
            m_dicoLayouts = New DBDictionary()
            m_dicoNomme.Definir("ACAD_LAYOUT", Enregistrer(m_dicoLayouts, m_dicoNomme, h(4)))
            m_vueActive = New ViewportTableRecord() With {.m_nom = "*Active"}
            m_vports.Ajouter(m_vueActive, h(5))
        End Sub

        ''' <summary>Handles of the objects made by CreerSquelette, in its order.</summary>
        Friend Function HandlesStructure() As Long()
            Return {m_blocs.m_handle, m_calques.m_handle, m_vports.m_handle, m_dicoNomme.m_handle, m_dicoLayouts.m_handle, m_vueActive.m_handle}
        End Function

        ''' <summary>Adds what every drawing has when it is missing: layer "0", model space, layout "Model".</summary>
        Friend Sub CompleterDessin()
            If m_calques.Chercher("0").IsNull Then m_calques.Ajouter(New LayerTableRecord() With {.m_nom = "0"})
            Dim modele As ObjectId = m_blocs.Chercher(BlockTableRecord.ModelSpace)
            If modele.IsNull Then modele = m_blocs.Ajouter(New BlockTableRecord() With {.m_nom = BlockTableRecord.ModelSpace})
            Dim btrModele As BlockTableRecord = DirectCast(modele.Objet, BlockTableRecord)
            If btrModele.m_layout.IsNull OrElse btrModele.m_layout.Objet.m_efface Then
                Dim l As New Layout() With {.m_nom = "Model", .m_ordre = 0, .m_bloc = modele}
                Dim idL As ObjectId = Enregistrer(l, m_dicoLayouts)
                m_dicoLayouts.Definir("Model", idL)
                btrModele.m_layout = idL
            End If
            If ChercherLayout(m_layoutCourant) Is Nothing Then m_layoutCourant = "Model"
        End Sub

        Friend ReadOnly Property EspaceModele As BlockTableRecord
            Get
                Return DirectCast(m_blocs.Chercher(BlockTableRecord.ModelSpace).Objet, BlockTableRecord)
            End Get
        End Property

        Friend Shared Function EstModele(l As Layout) As Boolean
            Return String.Equals(l.m_nom, "Model", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Function ChercherLayout(nom As String) As Layout
            Dim id As ObjectId = m_dicoLayouts.Chercher(nom)
            If id.IsNull OrElse id.Objet.m_efface Then Return Nothing
            Return TryCast(id.Objet, Layout)
        End Function

        ''' <summary>The layouts present, by tab order.</summary>
        Friend Function LayoutsTries() As List(Of Layout)
            Return m_dicoLayouts.m_entrees.Select(Function(e) TryCast(e.Value.Objet, Layout)).
                Where(Function(l) l IsNot Nothing AndAlso Not l.m_efface).OrderBy(Function(l) l.m_ordre).ToList()
        End Function

        ''' <summary>Name for a new paper space: "*Paper_Space" when free, else "*Paper_SpaceN".</summary>
        Private Function NomEspacePapierLibre() As String
            If m_blocs.Chercher(BlockTableRecord.PaperSpace).IsNull Then Return BlockTableRecord.PaperSpace
            Dim n As Integer = 0
            While Not m_blocs.Chercher(BlockTableRecord.PaperSpace & n).IsNull
                n += 1
            End While
            Return BlockTableRecord.PaperSpace & n
        End Function

        ''' <summary>A new paper layout at the end of the tabs, with its own paper space.</summary>
        Friend Function CreerPresentation(nom As String, Optional handle As Long = 0, Optional handleBloc As Long = 0, Optional avecFenetre As Boolean = True) As Layout
            Dim btr As New BlockTableRecord() With {.m_nom = NomEspacePapierLibre()}
            Dim idBtr As ObjectId = m_blocs.Ajouter(btr, handleBloc)
            Dim ordre As Integer = 1
            For Each l In LayoutsTries()
                ordre = Math.Max(ordre, l.m_ordre + 1)
            Next
            Dim lay As New Layout() With {.m_nom = nom, .m_ordre = ordre, .m_bloc = idBtr}
            Dim idL As ObjectId = Enregistrer(lay, m_dicoLayouts, handle)
            m_dicoLayouts.Definir(nom, idL)
            btr.m_layout = idL
            If avecFenetre Then AjouterFenetrePapier(btr)
            Return lay
        End Function

        ''' <summary>The paper itself (A4 landscape), as viewport number 1 of a paper space.</summary>
        Friend Shared Sub AjouterFenetrePapier(espace As BlockTableRecord)
            espace.AppendEntity(New Viewport() With {.m_numero = 1, .m_centre = New Point3d(148.5, 105, 0), .m_largeur = 297, .m_hauteur = 210,
                .m_centreVue = New Point2d(148.5, 105), .m_hauteurVue = 210})
        End Sub

        ''' <summary>Copy of an entity appended to space, moved by transform (a reference brings its attributes).</summary>
        Friend Function CopierEntite(source As Entity, espace As BlockTableRecord, transform As Matrix3d?) As Entity
            Dim copie As Entity = DirectCast(source.CopieDetachee(), Entity)
            Dim refSource As BlockReference = TryCast(source, BlockReference)
            Dim refCopie As BlockReference = TryCast(copie, BlockReference)
            If refCopie IsNot Nothing Then
                refCopie.m_attributs = New List(Of ObjectId)
                If source.m_db IsNot Me AndAlso refSource.Definition IsNot Nothing Then
                    Dim nom As String = refSource.Definition.m_nom
                    Dim id As ObjectId = m_blocs.Chercher(nom)
                    If id.IsNull Then id = CopierDefinition(refSource.Definition, nom, False)
                    refCopie.m_definition = id
                End If
            End If
            If source.m_db IsNot Me Then CopierCalque(source)
            If transform.HasValue Then copie.Transformer(transform.Value)
            espace.AppendEntity(copie)
            If refCopie IsNot Nothing Then
                For Each idA In refSource.m_attributs
                    Dim a As AttributeReference = TryCast(idA.Objet, AttributeReference)
                    If a Is Nothing OrElse a.m_efface Then Continue For
                    If source.m_db IsNot Me Then CopierCalque(a)
                    Dim copieA As AttributeReference = DirectCast(a.CopieDetachee(), AttributeReference)
                    If transform.HasValue Then copieA.Transformer(transform.Value)
                    refCopie.AttributeCollection.AppendAttribute(copieA)
                Next
            End If
            Return copie
        End Function

        Private Sub CopierCalque(e As Entity)
            If Not m_calques.Chercher(e.m_calque).IsNull OrElse e.m_db Is Nothing Then Return
            Dim source As LayerTableRecord = TryCast(e.m_db.m_calques.Chercher(e.m_calque).Objet, LayerTableRecord)
            Dim r As New LayerTableRecord() With {.m_nom = e.m_calque}
            If source IsNot Nothing Then
                r.m_eteint = source.m_eteint
                r.m_gele = source.m_gele
                r.m_couleurCalque = source.m_couleurCalque
            End If
            m_calques.Ajouter(r)
        End Sub

        ''' <summary>Copies a block definition of another drawing under nom (an existing one is redefined).</summary>
        Private Function CopierDefinition(source As BlockTableRecord, nom As String, redefinir As Boolean) As ObjectId
            Dim id As ObjectId = m_blocs.Chercher(nom)
            Dim cible As BlockTableRecord
            If id.IsNull Then
                cible = New BlockTableRecord() With {.m_nom = nom}
                id = m_blocs.Ajouter(cible)
            Else
                cible = DirectCast(id.Objet, BlockTableRecord)
                If Not redefinir Then Return id
                For Each ancien In cible.m_entites
                    If ancien.Objet IsNot Nothing AndAlso Not ancien.Objet.m_efface Then ancien.Objet.Erase()
                Next
                cible.Modif()
                cible.m_entites = New List(Of ObjectId)
            End If
            cible.Modif()
            cible.m_origine = source.m_origine
            cible.m_tailleDeclaree = source.m_tailleDeclaree
            cible.m_proprietesDyn = New List(Of DefinitionProprieteDyn)(source.m_proprietesDyn)
            cible.m_xdata = If(source.m_xdata Is Nothing, Nothing, New List(Of TypedValue)(source.m_xdata))
            For Each idE In source.m_entites.ToArray()
                Dim e As Entity = TryCast(idE.Objet, Entity)
                If e IsNot Nothing AndAlso Not e.m_efface Then CopierEntite(e, cible, Nothing)
            Next
            Return id
        End Function

        ' ----- Public members -----

        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return m_tm
            End Get
        End Property

        Public ReadOnly Property BlockTableId As ObjectId
            Get
                Return m_blocs.Id
            End Get
        End Property

        Public ReadOnly Property LayerTableId As ObjectId
            Get
                Return m_calques.Id
            End Get
        End Property

        Public ReadOnly Property LayoutDictionaryId As ObjectId
            Get
                Return m_dicoLayouts.Id
            End Get
        End Property

        ''' <summary>True while the current layout is "Model".</summary>
        Public ReadOnly Property TileMode As Boolean
            Get
                Dim l As Layout = ChercherLayout(m_layoutCourant)
                Return l Is Nothing OrElse EstModele(l)
            End Get
        End Property

        ''' <summary>The space of the current layout.</summary>
        Public ReadOnly Property CurrentSpaceId As ObjectId
            Get
                Dim l As Layout = ChercherLayout(m_layoutCourant)
                If l Is Nothing OrElse l.Espace Is Nothing Then Return EspaceModele.Id
                Return l.m_bloc
            End Get
        End Property

        Public ReadOnly Property CurrentViewportTableRecordId As ObjectId
            Get
                Return m_vueActive.Id
            End Get
        End Property

        Public ReadOnly Property OriginalFileVersion As DwgVersion
            Get
                Return m_version
            End Get
        End Property

        ''' <summary>
        ''' mode, allowCPConversion and password are ignored in this stub, and the file is always
        ''' opened for reading. Teigha uses the password to open an encrypted drawing.
        ''' </summary>
        Public Sub ReadDwgFile(fileName As String, mode As FileOpenMode, allowCPConversion As Boolean, password As String)
            Lire(fileName)
        End Sub

        Public Sub ReadDwgFile(fileName As String, mode As FileOpenMode, allowCPConversion As Boolean, password As String, closeInput As Boolean)
            Lire(fileName)
        End Sub

        ''' <summary>
        ''' fileSharing is ignored in this stub: Lire always opens the file with read/write and
        ''' delete sharing, whereas Teigha opens it with the sharing asked for.
        ''' </summary>
        Public Sub ReadDwgFile(fileName As String, fileSharing As FileShare, allowCPConversion As Boolean, password As String)
            Lire(fileName)
        End Sub

        ''' <summary>Replaces the content with the drawing read from the file (see FormatDessin).</summary>
        Private Sub Lire(chemin As String)
            If String.IsNullOrEmpty(chemin) Then Throw New Erreur(Statut.FileNotFound, "No file name")
            Dim octets As Byte()
            Try
                Using fs As New FileStream(chemin, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                    octets = New Byte(CInt(fs.Length) - 1) {}
                    Dim lus As Integer = 0
                    While lus < octets.Length
                        Dim n As Integer = fs.Read(octets, lus, octets.Length - lus)
                        If n <= 0 Then Exit While
                        lus += n
                    End While
                End Using
            Catch ex As FileNotFoundException
                Throw New Erreur(Statut.FileNotFound, "File not found: " & chemin)
            Catch ex As DirectoryNotFoundException
                Throw New Erreur(Statut.FileNotFound, "File not found: " & chemin)
            Catch ex As UnauthorizedAccessException
                Throw New Erreur(Statut.FileAccessErr, "Access denied: " & chemin)
            Catch ex As IOException
                Throw New Erreur(Statut.FileSharingViolation, "File in use by another program: " & chemin)
            End Try
            Dim lu As Database = FormatDessin.Lire(octets, chemin)
            PrendreEtat(lu)
            m_nomFichier = Path.GetFullPath(chemin)
        End Sub

        ''' <summary>An empty drawing for the reader: the structure objects numbered from graine.</summary>
        Friend Shared Function CreerPourLecture(graine As Long, handlesStructure As Long()) As Database
            Dim db As New Database(True, False)
            db.m_objets = New Dictionary(Of Long, DBObject)
            db.m_graine = Math.Max(1, graine)
            db.m_layoutCourant = "Model"
            db.CreerSquelette(handlesStructure)
            Return db
        End Function

        Private Sub PrendreEtat(autre As Database)
            m_objets = autre.m_objets
            m_graine = autre.m_graine
            m_pile = New List(Of Transaction)
            m_blocs = autre.m_blocs
            m_calques = autre.m_calques
            m_vports = autre.m_vports
            m_dicoNomme = autre.m_dicoNomme
            m_dicoLayouts = autre.m_dicoLayouts
            m_vueActive = autre.m_vueActive
            m_layoutCourant = autre.m_layoutCourant
            m_version = autre.m_version
            For Each o In m_objets.Values
                o.m_db = Me
            Next
        End Sub

        ''' <summary>Saves to the file the drawing was read from (or last saved as).</summary>
        Public Sub Save()
            If String.IsNullOrEmpty(m_nomFichier) Then Throw New Erreur(Statut.FileNotFound, "The drawing has no file name")
            Ecrire(m_nomFichier, m_version)
        End Sub

        Public Sub SaveAs(fileName As String, version As DwgVersion)
            If String.IsNullOrEmpty(fileName) Then Throw New Erreur(Statut.InvalidInput, "No file name")
            Ecrire(fileName, version)
            m_nomFichier = Path.GetFullPath(fileName)
        End Sub

        Private Sub Ecrire(chemin As String, version As DwgVersion)
            Dim octets As Byte() = FormatDessin.Ecrire(Me, version)
            Try
                Using fs As New FileStream(chemin, FileMode.Create, FileAccess.Write, FileShare.None)
                    fs.Write(octets, 0, octets.Length)
                End Using
            Catch ex As DirectoryNotFoundException
                Throw New Erreur(Statut.CantOpenFile, "Cannot create file: " & chemin)
            Catch ex As UnauthorizedAccessException
                Throw New Erreur(Statut.FileAccessErr, "Access denied: " & chemin)
            Catch ex As IOException
                Throw New Erreur(Statut.FileSharingViolation, "File in use by another program: " & chemin)
            End Try
        End Sub

        ''' <summary>
        ''' Copies the block definition sourceBlockName of dataBase (entities, attribute definitions,
        ''' dynamic properties, nested definitions it uses) into this drawing as destinationBlockName.
        ''' An existing definition of that name is redefined. The source drawing is not changed.
        ''' </summary>
        Public Function Insert(sourceBlockName As String, destinationBlockName As String, dataBase As Database, preserveSourceDatabase As Boolean) As ObjectId
            ' preserveSourceDatabase is ignored in this stub, so the source drawing is left as it
            ' was whatever is passed. That matches Teigha only for True; with False, Teigha may
            ' use up the source database.
            If dataBase Is Nothing Then Throw New Erreur(Statut.NoDatabase, "No source database")
            Dim idSource As ObjectId = dataBase.m_blocs.Chercher(sourceBlockName)
            If idSource.IsNull Then Throw New Erreur(Statut.KeyNotFound, "Block not found: " & sourceBlockName)
            If String.IsNullOrEmpty(destinationBlockName) OrElse destinationBlockName.StartsWith("*") Then
                Throw New Erreur(Statut.InvalidInput, "Invalid block name: " & destinationBlockName)
            End If
            Return CopierDefinition(DirectCast(idSource.Objet, BlockTableRecord), destinationBlockName, True)
        End Function
    End Class

    ''' <summary>Starts the transactions of one database.</summary>
    Public Class TransactionManager
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_db As Database

        Friend Sub New(db As Database)
            m_db = db
        End Sub

        ''' <summary>A new transaction, nested in the active one if there is one.</summary>
        Public Function StartTransaction() As Transaction
            Dim t As New Transaction(m_db)
            m_db.m_pile.Add(t)
            Return t
        End Function
    End Class

    ''' <summary>
    ''' Every object changed while the transaction is the innermost active one has its former state
    ''' kept. Commit keeps the changes (a nested transaction hands them to its parent); Abort, or
    ''' Dispose without Commit, puts the former states back and takes out the objects created.
    ''' </summary>
    Public Class Transaction
        Inherits Teigha.Runtime.RXObject

        Private ReadOnly m_db As Database
        Private ReadOnly m_etats As New Dictionary(Of DBObject, DBObject)
        Private ReadOnly m_crees As New List(Of DBObject)
        Private ReadOnly m_creesEnsemble As New HashSet(Of DBObject)

        Friend Sub New(db As Database)
            m_db = db
        End Sub

        Friend Sub NoterModification(objet As DBObject)
            If m_creesEnsemble.Contains(objet) OrElse m_etats.ContainsKey(objet) Then Return
            m_etats(objet) = objet.Instantane()
        End Sub

        Friend Sub NoterCreation(objet As DBObject)
            If m_creesEnsemble.Add(objet) Then m_crees.Add(objet)
        End Sub

        Private Sub Adopter(objet As DBObject, etat As DBObject)
            If m_creesEnsemble.Contains(objet) OrElse m_etats.ContainsKey(objet) Then Return
            m_etats(objet) = etat
        End Sub

        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return id.Ouvrir(mode, False)
        End Function

        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            Return id.Ouvrir(mode, openErased)
        End Function

        Public Sub Commit()
            Terminer(True)
        End Sub

        Public Sub Abort()
            Terminer(False)
        End Sub

        Friend Overrides Sub Liberer()
            Terminer(False)
        End Sub

        ''' <summary>Ends the transaction (nothing happens if it has already ended).</summary>
        Private Sub Terminer(valider As Boolean)
            Dim i As Integer = m_db.m_pile.IndexOf(Me)
            If i < 0 Then Return
            ' Transactions still open inside this one are committed into it first.
            While m_db.m_pile.Count - 1 > i
                m_db.m_pile(m_db.m_pile.Count - 1).Terminer(True)
            End While
            m_db.m_pile.RemoveAt(i)
            If valider Then
                If i > 0 Then
                    Dim parent As Transaction = m_db.m_pile(i - 1)
                    For Each paire In m_etats
                        parent.Adopter(paire.Key, paire.Value)
                    Next
                    For Each o In m_crees
                        parent.NoterCreation(o)
                    Next
                End If
            Else
                For Each paire In m_etats
                    paire.Key.Restaurer(paire.Value)
                Next
                For j As Integer = m_crees.Count - 1 To 0 Step -1
                    m_db.Retirer(m_crees(j))
                Next
            End If
            m_etats.Clear()
            m_crees.Clear()
            m_creesEnsemble.Clear()
        End Sub
    End Class

    ''' <summary>Holds the working database, the one LayoutManager.Current acts on.</summary>
    Public NotInheritable Class HostApplicationServices
        Private Shared s_travail As Database

        Private Sub New()
        End Sub

        Public Shared Property WorkingDatabase As Database
            Get
                Return s_travail
            End Get
            Set(value As Database)
                s_travail = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Layout commands on the working database. Names are compared ignoring case. "Model" cannot be
    ''' copied, renamed or deleted, and the last paper layout cannot be deleted.
    ''' </summary>
    Public NotInheritable Class LayoutManager
        Inherits Teigha.Runtime.RXObject

        Private Shared ReadOnly s_courant As New LayoutManager()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Current As LayoutManager
            Get
                Return s_courant
            End Get
        End Property

        Private Shared ReadOnly Property Db As Database
            Get
                Dim d As Database = HostApplicationServices.WorkingDatabase
                If d Is Nothing Then Throw New Erreur(Statut.NoDatabase, "No working database")
                Return d
            End Get
        End Property

        Private Shared Function Existant(nom As String) As Layout
            Dim l As Layout = Db.ChercherLayout(nom)
            If l Is Nothing Then Throw New Erreur(Statut.KeyNotFound, "Layout not found: " & nom)
            Return l
        End Function

        Private Shared Sub VerifierNouveauNom(nom As String)
            If String.IsNullOrEmpty(nom) OrElse nom.IndexOfAny("<>/\"":;?*|,=`".ToCharArray()) >= 0 Then
                Throw New Erreur(Statut.InvalidInput, "Invalid layout name: " & nom)
            End If
            If Db.ChercherLayout(nom) IsNot Nothing Then Throw New Erreur(Statut.DuplicateKey, "Layout already exists: " & nom)
        End Sub

        ''' <summary>Setting an unknown layout name raises eKeyNotFound.</summary>
        Public Property CurrentLayout As String
            Get
                Dim l As Layout = Db.ChercherLayout(Db.m_layoutCourant)
                Return If(l Is Nothing, "Model", l.m_nom)
            End Get
            Set(value As String)
                Db.m_layoutCourant = Existant(value).m_nom
            End Set
        End Property

        Public Function CreateLayout(newName As String) As ObjectId
            VerifierNouveauNom(newName)
            Return Db.CreerPresentation(newName).Id
        End Function

        ''' <summary>A new layout at the end of the tabs, with a copy of every entity of copyName.</summary>
        Public Sub CopyLayout(copyName As String, newName As String)
            Dim source As Layout = Existant(copyName)
            If Database.EstModele(source) Then Throw New Erreur(Statut.InvalidInput, "The Model layout cannot be copied")
            VerifierNouveauNom(newName)
            Dim d As Database = Db
            Dim copie As Layout = d.CreerPresentation(newName, avecFenetre:=False)
            copie.m_feuilleStyle = source.m_feuilleStyle
            Dim espace As BlockTableRecord = copie.Espace
            If source.Espace IsNot Nothing Then
                For Each oid As ObjectId In source.Espace.m_entites.ToArray()
                    Dim e As Entity = TryCast(oid.Objet, Entity)
                    If e IsNot Nothing AndAlso Not e.m_efface Then d.CopierEntite(e, espace, Nothing)
                Next
            End If
        End Sub

        Public Sub RenameLayout(oldName As String, newName As String)
            Dim l As Layout = Existant(oldName)
            If Database.EstModele(l) Then Throw New Erreur(Statut.InvalidInput, "The Model layout cannot be renamed")
            If Not String.Equals(oldName, newName, StringComparison.OrdinalIgnoreCase) Then VerifierNouveauNom(newName)
            Dim d As Database = Db
            Dim etaitCourant As Boolean = String.Equals(d.m_layoutCourant, l.m_nom, StringComparison.OrdinalIgnoreCase)
            d.m_dicoLayouts.Renommer(l.m_nom, newName)
            l.Modif()
            l.m_nom = newName
            If etaitCourant Then d.m_layoutCourant = newName
        End Sub

        ''' <summary>Erases the layout and its space; the tabs after it move down by one.</summary>
        Public Sub DeleteLayout(delName As String)
            Dim l As Layout = Existant(delName)
            If Database.EstModele(l) Then Throw New Erreur(Statut.InvalidInput, "The Model layout cannot be deleted")
            Dim d As Database = Db
            Dim papiers As List(Of Layout) = d.LayoutsTries().Where(Function(x) Not Database.EstModele(x)).ToList()
            If papiers.Count <= 1 Then Throw New Erreur(Statut.InvalidInput, "The last layout cannot be deleted")
            Dim espace As BlockTableRecord = l.Espace
            Dim etaitPaperSpace As Boolean = espace IsNot Nothing AndAlso String.Equals(espace.m_nom, BlockTableRecord.PaperSpace, StringComparison.OrdinalIgnoreCase)
            d.m_dicoLayouts.Retirer(l.m_nom)
            l.Erase()
            If espace IsNot Nothing Then
                For Each oid As ObjectId In espace.m_entites
                    If oid.Objet IsNot Nothing AndAlso Not oid.Objet.m_efface Then oid.Objet.Erase()
                Next
                espace.Erase()
            End If
            Dim ordre As Integer = 1
            Dim restants As List(Of Layout) = papiers.Where(Function(x) x IsNot l).ToList()
            For Each x In restants
                If x.m_ordre <> ordre Then
                    x.Modif()
                    x.m_ordre = ordre
                End If
                ordre += 1
            Next
            ' "*Paper_Space" always names a paper space while there is one.
            If etaitPaperSpace AndAlso restants(0).Espace IsNot Nothing Then
                restants(0).Espace.Modif()
                restants(0).Espace.m_nom = BlockTableRecord.PaperSpace
            End If
            If String.Equals(d.m_layoutCourant, delName, StringComparison.OrdinalIgnoreCase) Then d.m_layoutCourant = "Model"
        End Sub
    End Class

    ''' <summary>Plot style sheets known to the stand-in, and their assignment to plot settings.</summary>
    Public Class PlotSettingsValidator
        Inherits Teigha.Runtime.RXObject

        Private Shared ReadOnly s_courant As New PlotSettingsValidator()
        ''' <summary>
        ''' GetPlotStyleSheetList always returns these three fixed names, and SetCurrentStyleSheet
        ''' accepts only them. Teigha lists and accepts the plot style files it finds in its plot
        ''' style folder.
        ''' </summary>
        Private Shared ReadOnly s_feuilles As String() = {"acad.ctb", "monochrome.ctb", "Grayscale.ctb"}

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Current As PlotSettingsValidator
            Get
                Return s_courant
            End Get
        End Property

        Public Function GetPlotStyleSheetList() As StringCollection
            Dim c As New StringCollection()
            c.AddRange(s_feuilles)
            Return c
        End Function

        Public Sub SetCurrentStyleSheet(plotSet As PlotSettings, styleSheetName As String)
            If plotSet Is Nothing Then Throw New Erreur(Statut.InvalidInput, "No plot settings")
            If Not s_feuilles.Contains(styleSheetName, StringComparer.OrdinalIgnoreCase) Then Throw New Erreur(Statut.InvalidInput, "Unknown plot style sheet: " & styleSheetName)
            plotSet.Modif()
            plotSet.m_feuilleStyle = styleSheetName
        End Sub
    End Class

End Namespace
