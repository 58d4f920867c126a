' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.DatabaseServices, part 3:
' the file format the stand-in keeps its drawings in (read by Database.ReadDwgFile, written by
' Database.Save/SaveAs). This is a plain stand-in, written from the calls the program makes; real DWG
' files are not read.
'
' FILE FORMAT. A ".dwg" file of the stand-in is UTF-8 text: the first line is exactly
'     TEIGHA-STANDIN-DWG 1
' and the rest is one XML element <drawing>:
'
'   <drawing version="AC1032" handseed="5A" currentlayout="Model" tables="1 2 3 4 5 6">
'                     (all optional; tables = handles of the block, layer and view tables, the
'                     named-objects and layout dictionaries and the saved view, in that order)
'     <layer name="0" color="7" off="false" frozen="false"/>           layers (any number)
'     <view center="x,y" height="h" width="w"/>                         saved model view (optional)
'     <block name="NAME" base="x,y,z" size="x1,y1,x2,y2" xref="false">  block definitions
'       <xdata><value code="1001">ACAD</value>...</xdata>               extended data (optional)
'       <dynamic name="Visibilité" code="1" value="A">                  dynamic property, its default
'         <allowed>A</allowed><allowed>B</allowed>                      value and its allowed values
'       </dynamic>
'       ...entities...
'     </block>
'     <modelspace> ...entities... </modelspace>                         model space (layout "Model")
'     <layout name="Folio 1" taborder="1" stylesheet=""> ...entities... </layout>   paper layouts
'   </drawing>
'
' Entities (in a block, the model space or a layout):
'   <insert block="NAME" position="x,y,z" rotation="0" scale="1,1,1">   block reference; children:
'     <attrib tag="T" text="..." position="x,y,z" height="2.5" rotation="0" invisible="false"/>
'     <property name="Visibilité" value="B"/>                           dynamic property value
'   </insert>
'   <attdef tag="T" prompt="..." text="default" position="x,y,z" height="2.5" rotation="0" invisible="false"/>
'   <text text="..." position="x,y,z" height="2.5" rotation="0"/>
'   <mtext text="line1\Pline2" position="x,y,z" height="2.5" rotation="0"/>   (position = top left)
'   <viewport number="2" center="x,y,z" width="w" height="h" viewcenter="x,y" viewheight="h" locked="false"/>
'   <image position="x,y,z" width="pixels" height="pixels"/>
' Every entity may have layer="0" (a layer not listed is created), color="256" (ACI: 0 by block,
' 256 by layer), visible="true", and an <xdata> child.
'
' Every object may carry handle="hex". Objects without one get the next free handle when read, and
' a saved file gives every object its handle, so handles stay the same after saving and reading
' again. "size" of a block is the box of the geometry the stand-in does not keep (lines, arcs); a
' reference's extents are that box and its entities' boxes, placed by the reference (a unit box when
' the block has neither). Paper layouts get the spaces "*Paper_Space", "*Paper_Space0", ... in tab
' order; a paper layout without a viewport gets its paper viewport (number 1, A4 landscape). Points are "x,y" or "x,y,z"; scale is "s" or "sx,sy,sz"; rotations are in radians. Dynamic
' property codes: 1 text (visibility), 40 real, 70 short, 90 integer. XData codes 1040-1042 are
' reals, 1070 a short, 1071 an integer, the others text. Unknown elements, unknown block or dynamic
' property names and bad numbers raise eDwgNeedsRecovery with the line; a file whose first line is
' not the one above raises eBadDwgHeader, a missing file eFileNotFound.

Imports System.Globalization
Imports System.Text
Imports System.Xml
Imports System.Xml.Linq
Imports Teigha.Geometry
Imports Erreur = Teigha.Runtime.Exception
Imports Statut = Teigha.Runtime.ErrorStatus

Namespace Teigha.DatabaseServices

    ''' <summary>
    ''' Lire checks the header line, parses the XML and builds the Database in passes: layers, the
    ''' view, blocks and spaces first, then each block's XData and dynamic property definitions,
    ''' then the entities (which may use those definitions), and last a paper viewport for any paper
    ''' layout without one. Ecrire walks the same tables, blocks and layouts back out and skips
    ''' erased objects.
    ''' </summary>
    Friend Module FormatDessin

        Friend Const Entete As String = "TEIGHA-STANDIN-DWG 1"
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ' ================= Reading =================

        Friend Function Lire(octets As Byte(), chemin As String) As Database
            Dim texte As String = New UTF8Encoding(False).GetString(octets)
            If texte.Length > 0 AndAlso texte(0) = ChrW(&HFEFF) Then texte = texte.Substring(1)
            Dim finLigne As Integer = texte.IndexOf(ControlChars.Lf)
            Dim premiere As String = If(finLigne < 0, texte, texte.Substring(0, finLigne)).Trim()
            If premiere <> Entete Then
                If premiere.StartsWith("TEIGHA-STANDIN-DWG") Then Throw New Erreur(Statut.BadDwgHeader, "Unsupported drawing format version (" & premiere & "): " & chemin)
                Throw New Erreur(Statut.BadDwgHeader, "Not a drawing file of this format: " & chemin)
            End If
            Dim racine As XElement
            Try
                racine = XDocument.Parse(If(finLigne < 0, "", texte.Substring(finLigne + 1)), LoadOptions.SetLineInfo).Root
            Catch ex As XmlException
                ' The XML starts on line 2 of the file.
                Throw New Erreur(Statut.DwgNeedsRecovery, "Damaged drawing " & chemin & " (line " & (ex.LineNumber + 1) & "): " & ex.Message)
            End Try
            Try
                Return Construire(racine)
            Catch ex As Erreur
                Throw New Erreur(ex.ErrorStatus, ex.Message & " (" & chemin & ")")
            End Try
        End Function

        Private Function Ligne(x As XObject) As String
            Dim info As IXmlLineInfo = x
            Return If(info.HasLineInfo(), " (line " & (info.LineNumber + 1) & ")", "")
        End Function

        Private Function Abimee(x As XObject, message As String) As Erreur
            Return New Erreur(Statut.DwgNeedsRecovery, message & Ligne(x))
        End Function

        Private Function Attr(e As XElement, nom As String) As String
            Dim a As XAttribute = e.Attribute(nom)
            Return If(a Is Nothing, Nothing, a.Value)
        End Function

        Private Function Nombre(e As XElement, nom As String, defaut As Double) As Double
            Dim s As String = Attr(e, nom)
            If s Is Nothing Then Return defaut
            Dim v As Double
            If Not Double.TryParse(s, NumberStyles.Float, Inv, v) Then Throw Abimee(e.Attribute(nom), "Bad number in " & nom & "=""" & s & """")
            Return v
        End Function

        Private Function Nombres(e As XElement, nom As String, combien As Integer()) As Double()
            Dim s As String = Attr(e, nom)
            If s Is Nothing Then Return Nothing
            Dim parties As String() = s.Split(","c)
            If Not combien.Contains(parties.Length) Then Throw Abimee(e.Attribute(nom), "Bad value " & nom & "=""" & s & """")
            Dim r(parties.Length - 1) As Double
            For i As Integer = 0 To parties.Length - 1
                If Not Double.TryParse(parties(i).Trim(), NumberStyles.Float, Inv, r(i)) Then Throw Abimee(e.Attribute(nom), "Bad number in " & nom & "=""" & s & """")
            Next
            Return r
        End Function

        Private Function Point(e As XElement, nom As String) As Point3d
            Dim v As Double() = Nombres(e, nom, {2, 3})
            If v Is Nothing Then Return New Point3d()
            Return New Point3d(v(0), v(1), If(v.Length > 2, v(2), 0))
        End Function

        Private Function Point2(e As XElement, nom As String, defaut As Point2d) As Point2d
            Dim v As Double() = Nombres(e, nom, {2, 3})
            If v Is Nothing Then Return defaut
            Return New Point2d(v(0), v(1))
        End Function

        Private Function Booleen(e As XElement, nom As String) As Boolean
            Dim s As String = Attr(e, nom)
            If s Is Nothing Then Return False
            Select Case s.Trim().ToLowerInvariant()
                Case "true", "1", "yes" : Return True
                Case "false", "0", "no", "" : Return False
            End Select
            Throw Abimee(e.Attribute(nom), "Bad boolean " & nom & "=""" & s & """")
        End Function

        Private Function HandleDe(e As XElement) As Long
            Return HandleAttr(e, "handle")
        End Function

        Private Function HandleAttr(e As XElement, nom As String) As Long
            Dim s As String = Attr(e, nom)
            If String.IsNullOrEmpty(s) Then Return 0
            Dim v As Long
            If Not Long.TryParse(s, NumberStyles.HexNumber, Inv, v) OrElse v <= 0 Then Throw Abimee(e.Attribute(nom), "Bad handle " & nom & "=""" & s & """")
            Return v
        End Function

        Private Function Construire(racine As XElement) As Database
            If racine Is Nothing OrElse racine.Name.LocalName <> "drawing" Then Throw New Erreur(Statut.DwgNeedsRecovery, "The drawing must be one <drawing> element")
            ' Objects without a handle are numbered above every handle of the file.
            Dim graine As Long = HandleAttr(racine, "handseed")
            For Each e In racine.DescendantsAndSelf()
                For Each nom In {"handle", "blockhandle", "layouthandle"}
                    graine = Math.Max(graine, HandleAttr(e, nom) + 1)
                Next
            Next
            ' Handles of the tables and dictionaries, as a saved file gives them.
            Dim handlesTables As Long() = Nothing
            If Not String.IsNullOrEmpty(Attr(racine, "tables")) Then
                Dim parties As String() = Attr(racine, "tables").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim utilises As New HashSet(Of Long)
                For Each e In racine.DescendantsAndSelf()
                    For Each nom In {"handle", "blockhandle", "layouthandle"}
                        utilises.Add(HandleAttr(e, nom))
                    Next
                Next
                handlesTables = New Long(parties.Length - 1) {}
                For i As Integer = 0 To parties.Length - 1
                    If Not Long.TryParse(parties(i), NumberStyles.HexNumber, Inv, handlesTables(i)) OrElse handlesTables(i) <= 0 OrElse
                        utilises.Contains(handlesTables(i)) OrElse Array.IndexOf(handlesTables, handlesTables(i)) < i Then
                        Throw Abimee(racine.Attribute("tables"), "Bad or already used handle in tables: " & parties(i))
                    End If
                    graine = Math.Max(graine, handlesTables(i) + 1)
                Next
            End If
            Dim db As Database = Database.CreerPourLecture(graine, handlesTables)
            Dim version As DwgVersion
            If [Enum].TryParse(Attr(racine, "version"), version) Then db.m_version = version
            If Attr(racine, "currentlayout") IsNot Nothing Then db.m_layoutCourant = Attr(racine, "currentlayout")

            Dim blocs As New List(Of KeyValuePair(Of XElement, BlockTableRecord))
            Dim presentations As New List(Of XElement)
            For Each e In racine.Elements()
                Select Case e.Name.LocalName
                    Case "layer"
                        Dim r As New LayerTableRecord() With {.m_nom = NomObligatoire(e), .m_eteint = Booleen(e, "off"), .m_gele = Booleen(e, "frozen"),
                            .m_couleurCalque = CShort(Nombre(e, "color", 7))}
                        AjouterEnregistrement(db.m_calques, r, e)
                    Case "view"
                        db.m_vueActive.m_centreVue = Point2(e, "center", New Point2d())
                        db.m_vueActive.m_hauteurVue = Nombre(e, "height", 297)
                        db.m_vueActive.m_largeurVue = Nombre(e, "width", 420)
                    Case "block"
                        Dim btr As New BlockTableRecord() With {.m_nom = NomObligatoire(e), .m_origine = Point(e, "base"), .m_xref = Booleen(e, "xref")}
                        Dim taille As Double() = Nombres(e, "size", {4})
                        If taille IsNot Nothing Then
                            btr.m_tailleDeclaree = New Extents3d(New Point3d(Math.Min(taille(0), taille(2)), Math.Min(taille(1), taille(3)), 0),
                                                                 New Point3d(Math.Max(taille(0), taille(2)), Math.Max(taille(1), taille(3)), 0))
                        End If
                        AjouterEnregistrement(db.m_blocs, btr, e)
                        blocs.Add(New KeyValuePair(Of XElement, BlockTableRecord)(e, btr))
                    Case "modelspace"
                        Dim btr As New BlockTableRecord() With {.m_nom = BlockTableRecord.ModelSpace}
                        AjouterEnregistrement(db.m_blocs, btr, e)
                        Dim l As New Layout() With {.m_nom = "Model", .m_ordre = 0, .m_bloc = btr.Id}
                        db.m_dicoLayouts.Definir("Model", db.Enregistrer(l, db.m_dicoLayouts, HandleAttr(e, "layouthandle")))
                        btr.m_layout = l.Id
                        blocs.Add(New KeyValuePair(Of XElement, BlockTableRecord)(e, btr))
                    Case "layout"
                        presentations.Add(e)
                    Case Else
                        Throw Abimee(e, "Unknown element <" & e.Name.LocalName & ">")
                End Select
            Next
            ' Paper layouts, in tab order (then file order), each with its own paper space.
            Dim tries As List(Of XElement) = presentations.Select(Function(e, i) New With {e, i}).
                OrderBy(Function(x) Nombre(x.e, "taborder", Double.MaxValue)).ThenBy(Function(x) x.i).Select(Function(x) x.e).ToList()
            For Each e In tries
                Dim nom As String = NomObligatoire(e)
                If nom.Equals("Model", StringComparison.OrdinalIgnoreCase) OrElse db.ChercherLayout(nom) IsNot Nothing Then Throw Abimee(e, "Duplicate layout """ & nom & """")
                Dim l As Layout
                Try
                    l = db.CreerPresentation(nom, HandleDe(e), HandleAttr(e, "blockhandle"), avecFenetre:=False)
                Catch ex As Erreur
                    Throw Abimee(e, ex.Message)
                End Try
                If Attr(e, "taborder") IsNot Nothing Then l.m_ordre = CInt(Nombre(e, "taborder", 1))
                l.m_feuilleStyle = If(Attr(e, "stylesheet"), "")
                blocs.Add(New KeyValuePair(Of XElement, BlockTableRecord)(e, l.Espace))
            Next
            ' Definitions first (XData, dynamic properties), so that entities can use them.
            For Each paire In blocs
                For Each e In paire.Key.Elements()
                    Select Case e.Name.LocalName
                        Case "xdata" : paire.Value.m_xdata = LireXData(e)
                        Case "dynamic"
                            If paire.Key.Name.LocalName <> "block" Then Throw Abimee(e, "<dynamic> belongs in a <block>")
                            paire.Value.m_proprietesDyn.Add(LireProprieteDyn(e))
                    End Select
                Next
            Next
            For Each paire In blocs
                For Each e In paire.Key.Elements()
                    If e.Name.LocalName = "xdata" OrElse e.Name.LocalName = "dynamic" Then Continue For
                    Dim ent As Entity = LireEntite(db, e)
                    paire.Value.m_entites.Add(db.Enregistrer(ent, paire.Value, HandleDe(e)))
                    Dim ref As BlockReference = TryCast(ent, BlockReference)
                    If ref IsNot Nothing Then LireContenuReference(db, ref, e)
                Next
            Next
            ' Like every layout of the SDK, a paper layout has at least its paper viewport.
            For Each l In db.LayoutsTries()
                If Not Database.EstModele(l) AndAlso l.Espace IsNot Nothing AndAlso l.GetViewports().Count = 0 Then Database.AjouterFenetrePapier(l.Espace)
            Next
            db.CompleterDessin()
            Return db
        End Function

        Private Function NomObligatoire(e As XElement) As String
            Dim nom As String = Attr(e, "name")
            If String.IsNullOrEmpty(nom) Then Throw Abimee(e, "<" & e.Name.LocalName & "> needs a name")
            Return nom
        End Function

        Private Sub AjouterEnregistrement(table As SymbolTable, r As SymbolTableRecord, e As XElement)
            Try
                table.Ajouter(r, HandleDe(e))
            Catch ex As Erreur
                Throw Abimee(e, ex.Message)
            End Try
        End Sub

        Private Function LireXData(e As XElement) As List(Of TypedValue)
            Dim l As New List(Of TypedValue)
            For Each v In e.Elements()
                If v.Name.LocalName <> "value" Then Throw Abimee(v, "Unknown element <" & v.Name.LocalName & "> in <xdata>")
                Dim code As Integer = CInt(Nombre(v, "code", 1000))
                l.Add(New TypedValue(code, ValeurXData(code, v.Value, v)))
            Next
            Return l
        End Function

        Private Function ValeurXData(code As Integer, texte As String, x As XObject) As Object
            Try
                Select Case code
                    Case 1040 To 1042 : Return Double.Parse(texte, NumberStyles.Float, Inv)
                    Case 1070 : Return Short.Parse(texte, Inv)
                    Case 1071 : Return Integer.Parse(texte, Inv)
                End Select
            Catch ex As FormatException
                Throw Abimee(x, "Bad XData value """ & texte & """")
            End Try
            ' Every code not listed above comes back as a string, including the XData point codes
            ' 1010 to 1013, for which Teigha gives a Point3d.
            Return texte
        End Function

        Private Function LireProprieteDyn(e As XElement) As DefinitionProprieteDyn
            Dim d As New DefinitionProprieteDyn() With {.Nom = NomObligatoire(e), .Code = CShort(Nombre(e, "code", 1))}
            Try
                For Each a In e.Elements()
                    If a.Name.LocalName <> "allowed" Then Throw Abimee(a, "Unknown element <" & a.Name.LocalName & "> in <dynamic>")
                    d.Permises.Add(d.Convertir(a.Value))
                Next
                If Attr(e, "value") IsNot Nothing Then
                    d.Defaut = d.Convertir(Attr(e, "value"))
                ElseIf d.Permises.Count > 0 Then
                    d.Defaut = d.Permises(0)
                Else
                    d.Defaut = d.Convertir(If(d.Code = 1, "", CObj(0)))
                End If
            Catch ex As FormatException
                Throw Abimee(e, "Bad value for dynamic property " & d.Nom)
            End Try
            Return d
        End Function

        Private Sub LireCommun(e As XElement, ent As Entity, db As Database)
            ent.m_calque = If(Attr(e, "layer"), "0")
            If db.m_calques.Chercher(ent.m_calque).IsNull Then db.m_calques.Ajouter(New LayerTableRecord() With {.m_nom = ent.m_calque})
            Dim couleur As Double = Nombre(e, "color", 256)
            If couleur < 0 OrElse couleur > 256 Then Throw Abimee(e.Attribute("color"), "Bad colour index")
            ent.m_couleur = CShort(couleur)
            ent.m_visible = Attr(e, "visible") Is Nothing OrElse Booleen(e, "visible")
            Dim xd As XElement = e.Element("xdata")
            If xd IsNot Nothing Then ent.m_xdata = LireXData(xd)
        End Sub

        Private Sub LireTexte(e As XElement, t As DBText)
            t.m_texte = If(Attr(e, "text"), "")
            t.m_position = Point(e, "position")
            t.m_hauteur = Nombre(e, "height", 2.5)
            t.m_rotation = Nombre(e, "rotation", 0)
        End Sub

        Private Function LireEntite(db As Database, e As XElement) As Entity
            Dim ent As Entity
            Select Case e.Name.LocalName
                Case "insert"
                    Dim nom As String = Attr(e, "block")
                    Dim id As ObjectId = db.m_blocs.Chercher(nom)
                    If nom Is Nothing OrElse id.IsNull OrElse nom.StartsWith("*") Then Throw Abimee(e, "Block not found: " & nom)
                    Dim r As New BlockReference(Point(e, "position"), id) With {.m_rotation = Nombre(e, "rotation", 0)}
                    Dim s As Double() = Nombres(e, "scale", {1, 3})
                    If s IsNot Nothing Then r.m_echelle = If(s.Length = 1, New Scale3d(s(0), s(0), s(0)), New Scale3d(s(0), s(1), s(2)))
                    ent = r
                Case "attdef"
                    Dim a As New AttributeDefinition() With {.m_tag = If(Attr(e, "tag"), ""), .m_invite = If(Attr(e, "prompt"), ""), .m_invisible = Booleen(e, "invisible")}
                    LireTexte(e, a)
                    ent = a
                Case "text"
                    Dim t As New DBText()
                    LireTexte(e, t)
                    ent = t
                Case "mtext"
                    ent = New MText() With {.m_contenu = If(Attr(e, "text"), ""), .m_position = Point(e, "position"),
                        .m_hauteur = Nombre(e, "height", 2.5), .m_rotation = Nombre(e, "rotation", 0)}
                Case "viewport"
                    Dim v As New Viewport() With {.m_numero = CInt(Nombre(e, "number", 2)), .m_centre = Point(e, "center"),
                        .m_largeur = Nombre(e, "width", 297), .m_hauteur = Nombre(e, "height", 210), .m_verrouille = Booleen(e, "locked")}
                    v.m_centreVue = Point2(e, "viewcenter", New Point2d(v.m_centre.X, v.m_centre.Y))
                    v.m_hauteurVue = Nombre(e, "viewheight", v.m_hauteur)
                    ent = v
                Case "image"
                    ent = New RasterImage() With {.m_position = Point(e, "position"), .m_largeurImage = Nombre(e, "width", 1), .m_hauteurImage = Nombre(e, "height", 1)}
                Case Else
                    Throw Abimee(e, "Unknown element <" & e.Name.LocalName & ">")
            End Select
            LireCommun(e, ent, db)
            Return ent
        End Function

        Private Sub LireContenuReference(db As Database, ref As BlockReference, e As XElement)
            For Each enfant In e.Elements()
                Select Case enfant.Name.LocalName
                    Case "xdata"
                    Case "attrib"
                        Dim a As New AttributeReference() With {.m_tag = If(Attr(enfant, "tag"), ""), .m_invisible = Booleen(enfant, "invisible")}
                        LireTexte(enfant, a)
                        LireCommun(enfant, a, db)
                        ref.m_attributs.Add(db.Enregistrer(a, ref, HandleDe(enfant)))
                    Case "property"
                        Dim nom As String = NomObligatoire(enfant)
                        Dim def As DefinitionProprieteDyn = ref.Definition.m_proprietesDyn.FirstOrDefault(Function(p) String.Equals(p.Nom, nom, StringComparison.OrdinalIgnoreCase))
                        If def Is Nothing Then Throw Abimee(enfant, "Block " & ref.Name & " has no dynamic property " & nom)
                        Try
                            ref.m_valeursDyn(def.Nom) = def.Convertir(If(Attr(enfant, "value"), ""))
                        Catch ex As FormatException
                            Throw Abimee(enfant, "Bad value for dynamic property " & nom)
                        End Try
                    Case Else
                        Throw Abimee(enfant, "Unknown element <" & enfant.Name.LocalName & "> in <insert>")
                End Select
            Next
        End Sub

        ' ================= Writing =================

        Friend Function Ecrire(db As Database, version As DwgVersion) As Byte()
            Dim racine As New XElement("drawing",
                New XAttribute("version", version.ToString()),
                New XAttribute("handseed", db.m_graine.ToString("X")),
                New XAttribute("currentlayout", db.m_layoutCourant),
                New XAttribute("tables", String.Join(" ", db.HandlesStructure().Select(Function(h) h.ToString("X")))))
            For Each oid As ObjectId In db.m_calques.m_enregistrements
                Dim r As LayerTableRecord = DirectCast(oid.Objet, LayerTableRecord)
                If r.m_efface Then Continue For
                racine.Add(New XElement("layer", New XAttribute("handle", r.Handle.ToString()), New XAttribute("name", r.m_nom),
                    New XAttribute("color", r.m_couleurCalque), New XAttribute("off", r.m_eteint), New XAttribute("frozen", r.m_gele)))
            Next
            Dim v As ViewportTableRecord = db.m_vueActive
            racine.Add(New XElement("view", New XAttribute("center", Texte2(v.m_centreVue)), New XAttribute("height", Texte(v.m_hauteurVue)),
                New XAttribute("width", Texte(v.m_largeurVue))))
            For Each oid As ObjectId In db.m_blocs.m_enregistrements
                Dim btr As BlockTableRecord = DirectCast(oid.Objet, BlockTableRecord)
                If btr.m_efface OrElse btr.m_nom.StartsWith("*Model_Space", StringComparison.OrdinalIgnoreCase) Then Continue For
                If Not btr.m_layout.IsNull AndAlso Not btr.m_layout.Objet.m_efface Then Continue For
                If btr.m_nom.StartsWith("*Paper_Space", StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim e As New XElement("block", New XAttribute("handle", btr.Handle.ToString()), New XAttribute("name", btr.m_nom),
                    New XAttribute("base", Texte3(btr.m_origine)))
                If btr.m_tailleDeclaree.HasValue Then
                    Dim t As Extents3d = btr.m_tailleDeclaree.Value
                    e.Add(New XAttribute("size", String.Join(",", Texte(t.MinPoint.X), Texte(t.MinPoint.Y), Texte(t.MaxPoint.X), Texte(t.MaxPoint.Y))))
                End If
                If btr.m_xref Then e.Add(New XAttribute("xref", True))
                AjouterXData(e, btr.m_xdata)
                For Each p In btr.m_proprietesDyn
                    Dim d As New XElement("dynamic", New XAttribute("name", p.Nom), New XAttribute("code", p.Code), New XAttribute("value", TexteValeur(p.Defaut)))
                    For Each a In p.Permises
                        d.Add(New XElement("allowed", TexteValeur(a)))
                    Next
                    e.Add(d)
                Next
                AjouterEntites(e, btr)
                racine.Add(e)
            Next
            Dim modele As BlockTableRecord = db.EspaceModele
            Dim em As New XElement("modelspace", New XAttribute("handle", modele.Handle.ToString()))
            If Not modele.m_layout.IsNull Then em.Add(New XAttribute("layouthandle", modele.m_layout.Handle.ToString()))
            AjouterEntites(em, modele)
            racine.Add(em)
            For Each l In db.LayoutsTries()
                If Database.EstModele(l) Then Continue For
                Dim el As New XElement("layout", New XAttribute("handle", l.Handle.ToString()), New XAttribute("name", l.m_nom),
                    New XAttribute("taborder", l.m_ordre))
                If l.Espace IsNot Nothing Then el.Add(New XAttribute("blockhandle", l.Espace.Handle.ToString()))
                If l.m_feuilleStyle <> "" Then el.Add(New XAttribute("stylesheet", l.m_feuilleStyle))
                If l.Espace IsNot Nothing Then AjouterEntites(el, l.Espace)
                racine.Add(el)
            Next
            Dim sb As New StringBuilder()
            sb.Append(Entete).Append(ControlChars.Lf)
            Dim reglages As New XmlWriterSettings() With {.OmitXmlDeclaration = True, .Indent = True, .IndentChars = "  ", .NewLineChars = vbLf}
            Using w As XmlWriter = XmlWriter.Create(sb, reglages)
                racine.WriteTo(w)
            End Using
            sb.Append(ControlChars.Lf)
            Return New UTF8Encoding(False).GetBytes(sb.ToString())
        End Function

        Private Function Texte(v As Double) As String
            Return v.ToString("R", Inv)
        End Function

        Private Function Texte2(p As Point2d) As String
            Return Texte(p.X) & "," & Texte(p.Y)
        End Function

        Private Function Texte3(p As Point3d) As String
            Return Texte(p.X) & "," & Texte(p.Y) & "," & Texte(p.Z)
        End Function

        Private Function TexteValeur(v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Double Then Return Texte(DirectCast(v, Double))
            Return Convert.ToString(v, Inv)
        End Function

        Private Sub AjouterXData(e As XElement, xdata As List(Of TypedValue))
            If xdata Is Nothing OrElse xdata.Count = 0 Then Return
            Dim x As New XElement("xdata")
            For Each tv In xdata
                x.Add(New XElement("value", New XAttribute("code", tv.TypeCode), TexteValeur(tv.Value)))
            Next
            e.Add(x)
        End Sub

        Private Sub AjouterEntites(parent As XElement, btr As BlockTableRecord)
            For Each oid As ObjectId In btr.m_entites
                Dim ent As Entity = TryCast(oid.Objet, Entity)
                If ent Is Nothing OrElse ent.m_efface Then Continue For
                parent.Add(ElementEntite(ent))
            Next
        End Sub

        Private Sub AjouterTexte(e As XElement, t As DBText)
            e.Add(New XAttribute("text", t.m_texte), New XAttribute("position", Texte3(t.m_position)),
                  New XAttribute("height", Texte(t.m_hauteur)), New XAttribute("rotation", Texte(t.m_rotation)))
        End Sub

        Private Sub AjouterCommun(e As XElement, ent As Entity)
            e.Add(New XAttribute("layer", ent.m_calque), New XAttribute("color", ent.m_couleur))
            If Not ent.m_visible Then e.Add(New XAttribute("visible", False))
            AjouterXData(e, ent.m_xdata)
        End Sub

        Private Function ElementEntite(ent As Entity) As XElement
            Dim e As XElement
            If TypeOf ent Is BlockReference Then
                Dim r As BlockReference = DirectCast(ent, BlockReference)
                e = New XElement("insert", New XAttribute("handle", r.Handle.ToString()), New XAttribute("block", r.Name),
                    New XAttribute("position", Texte3(r.m_position)), New XAttribute("rotation", Texte(r.m_rotation)),
                    New XAttribute("scale", Texte(r.m_echelle.X) & "," & Texte(r.m_echelle.Y) & "," & Texte(r.m_echelle.Z)))
                AjouterCommun(e, r)
                For Each idA In r.m_attributs
                    Dim a As AttributeReference = TryCast(idA.Objet, AttributeReference)
                    If a Is Nothing OrElse a.m_efface Then Continue For
                    Dim ea As New XElement("attrib", New XAttribute("handle", a.Handle.ToString()), New XAttribute("tag", a.m_tag))
                    AjouterTexte(ea, a)
                    If a.m_invisible Then ea.Add(New XAttribute("invisible", True))
                    AjouterCommun(ea, a)
                    e.Add(ea)
                Next
                For Each p In r.m_valeursDyn
                    e.Add(New XElement("property", New XAttribute("name", p.Key), New XAttribute("value", TexteValeur(p.Value))))
                Next
            ElseIf TypeOf ent Is AttributeDefinition Then
                Dim a As AttributeDefinition = DirectCast(ent, AttributeDefinition)
                e = New XElement("attdef", New XAttribute("handle", a.Handle.ToString()), New XAttribute("tag", a.m_tag), New XAttribute("prompt", a.m_invite))
                AjouterTexte(e, a)
                If a.m_invisible Then e.Add(New XAttribute("invisible", True))
                AjouterCommun(e, a)
            ElseIf TypeOf ent Is DBText Then
                e = New XElement("text", New XAttribute("handle", ent.Handle.ToString()))
                AjouterTexte(e, DirectCast(ent, DBText))
                AjouterCommun(e, ent)
            ElseIf TypeOf ent Is MText Then
                Dim m As MText = DirectCast(ent, MText)
                e = New XElement("mtext", New XAttribute("handle", m.Handle.ToString()), New XAttribute("text", m.m_contenu),
                    New XAttribute("position", Texte3(m.m_position)), New XAttribute("height", Texte(m.m_hauteur)), New XAttribute("rotation", Texte(m.m_rotation)))
                AjouterCommun(e, m)
            ElseIf TypeOf ent Is Viewport Then
                Dim v As Viewport = DirectCast(ent, Viewport)
                e = New XElement("viewport", New XAttribute("handle", v.Handle.ToString()), New XAttribute("number", v.m_numero),
                    New XAttribute("center", Texte3(v.m_centre)), New XAttribute("width", Texte(v.m_largeur)), New XAttribute("height", Texte(v.m_hauteur)),
                    New XAttribute("viewcenter", Texte2(v.m_centreVue)), New XAttribute("viewheight", Texte(v.m_hauteurVue)), New XAttribute("locked", v.m_verrouille))
                AjouterCommun(e, v)
            Else
                Dim i As RasterImage = DirectCast(ent, RasterImage)
                e = New XElement("image", New XAttribute("handle", i.Handle.ToString()), New XAttribute("position", Texte3(i.m_position)),
                    New XAttribute("width", Texte(i.m_largeurImage)), New XAttribute("height", Texte(i.m_hauteurImage)))
                AjouterCommun(e, i)
            End If
            Return e
        End Function

    End Module

End Namespace
