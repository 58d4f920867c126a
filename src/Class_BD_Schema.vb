' Supplies the layout values, block names, attribute tags and insertion points used to draw an
' electrical diagram with Teigha. Option Compare Text on this line makes String "=" comparisons in
' this file ignore case. The constructor copies heights and widths from the parameter form's text
' boxes into public integer fields. The Point_3D_ methods combine those fields with a folio or
' departure block's X, read through Class_Outils_Schema, and rail points also add a relative
' offset from the parameter form's DataGridView_JDB_PTS grid. The remaining methods build block
' names from a label and a protection type, and map block names back to labels by last character,
' stripped suffix or substring.
Option Compare Text

Imports System.Runtime.InteropServices.SafeHandle
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices

''' <summary>
''' Implements IDisposable with the usual pattern around one SafeFileHandle. Instances can therefore
''' sit in a Using block, and Dispose releases only that handle.
''' </summary>
Public Class Class_BD_Schema
    Implements IDisposable
#Region "Variable"
    ''' <summary>
    ''' Folio width in drawing units, read with CInt from TextBox_larg_Folio.
    ''' Point_3D_Insertion_Nouveau_Folio adds it to the last folio X to place the next folio.
    ''' </summary>
    Public int_Largeur_folios As Integer
    ''' <summary>
    ''' Gap between folios. It is computed from the same folio width text divided by ten, then
    ''' narrowed to Integer when assigned.
    ''' </summary>
    Public int_decallage_folios As Integer
    ''' <summary>
    ''' Set to 9 by the constructor and returned by Int_Nombre_départ_par_folio. No form value
    ''' changes it.
    ''' </summary>
    Public int_nombre_de_départ As Integer
    ''' <summary>
    ''' Y of the departure blocks and of their legend. The next field is the width of one departure
    ''' slot. Whole, it is the step between departures; halved, it is the X offset of the parts
    ''' stacked under a departure.
    ''' </summary>
    Public int_hauteur_insertion_départ As Integer
    Public int_largeur_repere_départ As Integer

    ''' <summary>
    ''' Heights of the parts drawn under a departure. Protection and upstream connection both take
    ''' TextBox_Y_Disjoncteur, so those two points always share a Y.
    ''' </summary>
    Public int_hauteur_insertion_protection As Integer
    Public int_hauteur_insertion_AMONT_RACCORDEMENT As Integer
    Public int_hauteur_insertion_RACCORDEMENT As Integer
    Public int_hauteur_insertion_APRES_PROTECTION As Integer

    ''' <summary>
    ''' Height of the conductors under a departure. The three JDB fields below are the base Y of the
    ''' rails at top, middle and bottom level; relative points from DataGridView_JDB_PTS are added
    ''' to them.
    ''' </summary>
    Public int_hauteur_insertion_CONDUCTEURS As Integer
    Public int_hauteur_insertion_JDB_Haut As Integer
    Public int_hauteur_insertion_JDB_Milieu As Integer
    Public int_hauteur_insertion_JDB_Bas As Integer
#End Region


    ''' <summary>
    ''' Reads every layout value from the parameter form once, at creation, so later edits in the
    ''' form do not reach an existing instance. CInt and CDbl throw InvalidCastException on text
    ''' that is not a number, so a blank box stops construction.
    ''' </summary>
    Sub New()
        int_Largeur_folios = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_larg_Folio.Text)
        ' Division is done in Double before narrowing. "420" gives 42, and "425" gives 42.5, which
        ' rounds to 42 because Integer conversion rounds half to even.
        int_decallage_folios = CDbl(Form_Schema_Elec.My_Form_Parametre.TextBox_larg_Folio.Text) / 10
        int_nombre_de_départ = 9

        int_hauteur_insertion_départ = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_ETIQUETTE.Text)
        int_largeur_repere_départ = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Larg_etiquette.Text)

        int_hauteur_insertion_protection = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_Disjoncteur.Text)
        int_hauteur_insertion_AMONT_RACCORDEMENT = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_Disjoncteur.Text)
        int_hauteur_insertion_RACCORDEMENT = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_raccordement.Text)
        int_hauteur_insertion_APRES_PROTECTION = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_aval_Disjoncteur.Text)

        int_hauteur_insertion_CONDUCTEURS = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_Conducteurs.Text)
        int_hauteur_insertion_JDB_Haut = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_hauteur_JDB_Haut.Text)
        int_hauteur_insertion_JDB_Milieu = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_hauteur_JDB_Milieu.Text)
        int_hauteur_insertion_JDB_Bas = CInt(Form_Schema_Elec.My_Form_Parametre.TextBox_Y_hauteur_JDB_BAS.Text)

    End Sub


    ''' <summary>
    ''' Public entry of the dispose pattern. It runs the managed branch, then stops finalization
    ''' because nothing is left to clean.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Dispose of the managed and unmanaged resources
        Dispose(True)

        ' Tell the garbage collector that the object doesn't require any
        ' cleanup when collected because Dispose was called explicitly.
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Becomes True once the first Dispose(Boolean) call finishes, which makes later calls return
    ''' at once.
    ''' </summary>
    Private disposed As Boolean = False
    ''' <summary>
    ''' A SafeFileHandle over IntPtr.Zero that owns its handle. It is the only resource the managed
    ''' branch releases.
    ''' </summary>
    Private handle As SafeHandle = New SafeFileHandle(IntPtr.Zero, True)

    ' Dispose() calls Dispose(True)
    ' Finalize() calls Dispose(False)
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' This guard makes Dispose safe to call twice: a second call returns before touching
        ' handle again.
        If Me.disposed Then
            Return
        End If
        ' Managed objects such as handle are released only on the explicit path, where disposing
        ' is True.
        If disposing Then
            handle.Dispose()
            ' Free any other managed objects here.

        End If
        ' Free any unmanaged objects here.
        Me.disposed = True
    End Sub

#Region "Recuperer nom des bloc ds la BD"

    ''' <summary>
    ''' Each getter in this region returns one fixed block-name literal and reads no field or form
    ''' state.
    ''' </summary>
    Public Function Str_Bloc_PDG() As String
        ' bloc de la page de garde
        Str_Bloc_PDG = "FDP_PDG"
    End Function
    Public Function Str_Bloc_Folios() As String
        ' bloc du folio
        Str_Bloc_Folios = "FDP_FOLIO"
    End Function
    Public Function Str_Bloc_Départ() As String
        'bloc réel du départ
        Str_Bloc_Départ = "ELEM_DEPART"
    End Function
    Public Function Str_Bloc_Sommaire_0() As String
        'bloc premiere page du sommaire
        Str_Bloc_Sommaire_0 = "DRANERO_SOMMAIRE"
    End Function
    Public Function Str_Bloc_Sommaire_50() As String
        'bloc 50 page du sommaire
        Str_Bloc_Sommaire_50 = "DRANERO_SOMMAIRE_50"
    End Function
    Public Function Str_Bloc_Carnet_cables() As String
        'bloc carnet de cables
        Str_Bloc_Carnet_cables = "DRANERO_CARNET_CABLES"
    End Function
    Public Function Str_Bloc_BORNIERS() As String
        'bloc borniers
        Str_Bloc_BORNIERS = "DRANERO_BORNIERS"
    End Function
    Public Function Str_Bloc_Départ_Legende() As String
        'bloc légende du départ
        Str_Bloc_Départ_Legende = "ELEM_DEPART_LEGENDE"
    End Function


#End Region




    ''' <summary>
    ''' Attribute tags of the departure block. Each getter returns a fixed literal, and DESCRIPTION,
    ''' REFERENCE and COMMENTAIRE each come numbered 1 to 3.
    ''' </summary>
    Public Function Str_Attributs_BLOC_DEPART_NOM_DEPART() As String
        Return "NOM_DEPART"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_DESCRIPTION1() As String
        Return "DESCRIPTION1"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_DESCRIPTION2() As String
        Return "DESCRIPTION2"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_DESCRIPTION3() As String
        Return "DESCRIPTION3"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_REFERENCE1() As String
        Return "REFERENCE1"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_REFERENCE2() As String
        Return "REFERENCE2"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_REFERENCE3() As String
        Return "REFERENCE3"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_TYPE_CABLE() As String
        Return "TYPE_CABLE"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_CABLE() As String
        Return "CABLE"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_LONGUEUR() As String
        Return "LONGUEUR"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_PUISSANCE() As String
        Return "PUISSANCE"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_TYPE_PROTECTION() As String
        Return "TYPE_PROTECTION"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_CALIBRE() As String
        Return "CALIBRE"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_COMMENTAIRE1() As String
        Return "COMMENTAIRE1"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_COMMENTAIRE2() As String
        Return "COMMENTAIRE2"
    End Function
    Public Function Str_Attributs_BLOC_DEPART_COMMENTAIRE3() As String
        Return "COMMENTAIRE3"
    End Function

    ''' <summary>
    ''' Returns the same literal as Str_Attributs_BLOC_JDB_Nom, so both getters address one tag.
    ''' </summary>
    Public Function Str_Attributs_JDB_REPERE() As String
        Return "REPERE-JDB"
    End Function

    ''' <summary>
    ''' Returns the same "REPERE" tag as Str_Attributs_BLOC_NOM_BORNIER.
    ''' </summary>
    Public Function Str_Attributs_BLOC_PROTECTION_REPERE() As String
        Return "REPERE"
    End Function

    Public Function Str_Attributs_BLOC_RACCORDEMENT() As String
        Return "NUMERO"
    End Function

    Public Function Str_Attributs_BLOC_NOM_BORNIER() As String
        Return "REPERE"
    End Function

    Public Function Str_Attributs_BLOC_PROTECTION_INTENSITE() As String
        Return "INTENSITE"
    End Function

    Public Function Str_Attributs_BLOC_PROTECTION_DIFFERENTIEL() As String
        Return "DIFFERENTIEL"
    End Function
    Public Function Str_Attributs_BLOC_PROTECTION_TYPE() As String
        Return "TYPE"
    End Function
    Public Function Str_Attributs_BLOC_PROTECTION_TYPE_2() As String
        Return "TYPE_2"
    End Function

    Public Function Str_Attributs_BLOC_PROTECTION_TYPE_3() As String
        Return "TYPE_3"
    End Function

    ''' <summary>
    ''' Left and right marker tags of a rail block. The rail's own marker is the REPERE-JDB tag.
    ''' </summary>
    Public Function Str_Attributs_BLOC_JDB_Nom_Gauche() As String
        Return "REPERE-GAUCHE"
    End Function
    Public Function Str_Attributs_BLOC_JDB_Nom_Droit() As String
        Return "REPERE-DROIT"
    End Function
    Public Function Str_Attributs_BLOC_JDB_Nom() As String
        Return "REPERE-JDB"
    End Function


    ''' <summary>
    ''' X is the departure block's X, found by handle, shifted by half a departure width so the part
    ''' is centred on its slot; Y is the fixed connection height. Example: block X 1000 and width 40
    ''' give X 1020. The halving is a floating division, so width 45 gives 1022.5.
    ''' </summary>
    Public Function Point_3D_Insertion_RACCORDEMENT(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_depart As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        ' A Class_Outils_Schema is created and disposed on each call just to read this one X.
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_depart)
        End Using

        Point_3D_Insertion_RACCORDEMENT = New Teigha.Geometry.Point3d(Double_X_folio + int_largeur_repere_départ / 2, int_hauteur_insertion_RACCORDEMENT, 0)
    End Function
    ''' <summary>
    ''' Same X rule as the connection point, at the height below the protection.
    ''' </summary>
    Public Function Point_3D_Insertion_APRES_PROTECTION(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_depart As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_depart)
        End Using
        Point_3D_Insertion_APRES_PROTECTION = New Teigha.Geometry.Point3d(Double_X_folio + int_largeur_repere_départ / 2, int_hauteur_insertion_APRES_PROTECTION, 0)
    End Function
    ''' <summary>
    ''' Same X rule. Y comes from int_hauteur_insertion_AMONT_RACCORDEMENT, which the constructor
    ''' fills from the protection height box.
    ''' </summary>
    Public Function Point_3D_Insertion_Raccordement_AMONT_DEPART(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_depart As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_depart)
        End Using

        Point_3D_Insertion_Raccordement_AMONT_DEPART = New Teigha.Geometry.Point3d(Double_X_folio + int_largeur_repere_départ / 2, int_hauteur_insertion_AMONT_RACCORDEMENT, 0)
    End Function
    ''' <summary>
    ''' Same X rule at the protection height. For a given handle it yields the same Point3d as
    ''' Point_3D_Insertion_Raccordement_AMONT_DEPART, because both heights come from one text box.
    ''' </summary>
    Public Function Point_3D_Insertion_Protection_Depart(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_depart As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_depart)
        End Using
        Point_3D_Insertion_Protection_Depart = New Teigha.Geometry.Point3d(Double_X_folio + int_largeur_repere_départ / 2, int_hauteur_insertion_protection, 0)
    End Function
    ''' <summary>
    ''' Same X rule at the conductor height.
    ''' </summary>
    Public Function Point_3D_Insertion_CONDUCTEURS_Depart(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_depart As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_depart)
        End Using
        Point_3D_Insertion_CONDUCTEURS_Depart = New Teigha.Geometry.Point3d(Double_X_folio + int_largeur_repere_départ / 2, int_hauteur_insertion_CONDUCTEURS, 0)
    End Function
    ''' <summary>
    ''' Turns a relative point from the parameter grid into absolute drawing coordinates for the
    ''' protection of one distribution rail. The block name comes from the protection type and the
    ''' rail level. The visibility comes from the row's Column_Type_JDB cell. A relative point with
    ''' both X and Y zero counts as not found. A level other than Bas, Haut or Milieu is not
    ''' handled either. In both cases no Return runs, so the caller gets the default Point3d, which
    ''' is the origin.
    ''' </summary>
    Public Function Point_3D_Insertion_Protection_JDB_POSITION(ByVal db As Teigha.DatabaseServices.Database, _
                                                                ByRef DataGridView_Departs As DataGridView, _
                                                                ByVal Int_Row As Integer, _
                                                                ByVal Str_handle_bloc_folio As String, _
                                                                ByVal Str_type_protection As String, _
                                                                ByVal Str_Niveau As String, _
                                                                ByVal Type_de_modif As Class_Read_Save_Schema.Type_modif_Protection) As Teigha.Geometry.Point3d
        'récupérer le nom du bloc jdb
        Dim str_Nom_bloc_JDB As String = Fonction_Str_Nom_bloc_JDB(Str_type_protection, Type_de_modif)
        'recupérer le type de jdb
        Dim str_Type_jdb As String = CStr(DataGridView_Departs.Item("Column_Type_JDB", Int_Row).Value)
        'recherche le point realtif sur la purge
        Dim point3d_relatif As Teigha.Geometry.Point3d = Bloc_recuperer_information_position_disjoncteur(str_Nom_bloc_JDB, str_Type_jdb, Class_Read_Save_Schema.Type_PTS_BLOCS_JDB.PROTECTION)
        'vérifier que le point3d n'est pas vide
        If point3d_relatif.X <> 0 Or point3d_relatif.Y <> 0 Then
            'si la coordonnées x est non nulle
            Dim Double_X_folio As Double
            ' The folio block's X is read only after a usable relative point exists, so a miss
            ' costs no database access.
            Using Class_Outils As New Class_Outils_Schema
                Double_X_folio = Class_Outils.Position_X_Bloc_Handle(db, Str_handle_bloc_folio)
            End Using
            'calcule de la position absolue du disjoncteur
            If Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Bas Then
                ' Absolute point = folio X + relative X, and bottom-rail height + relative Y.
                ' Example: folio X 2000, relative (15, -8) and JDB_Bas height 300 give (2015, 292,
                ' 0).
                Dim point3d_Protection_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Bas + point3d_relatif.Y, 0)
                Return point3d_Protection_absolue
            ElseIf Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Haut Then
                ' Haut and Milieu use the same sum, each with its own base height from the
                ' constructor.
                Dim point3d_Protection_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Haut + point3d_relatif.Y, 0)
                Return point3d_Protection_absolue
            ElseIf Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Milieu Then
                Dim point3d_Protection_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Milieu + point3d_relatif.Y, 0)
                Return point3d_Protection_absolue
            Else
                'Message erreur
            End If


        Else
            'message erreur
        End If

    End Function
    ''' <summary>
    ''' Same lookup as the protection version, but it reads the FILS point of the rail block. The
    ''' same rule applies (X and Y both zero means not found), and the result is the same origin
    ''' when nothing matches.
    ''' </summary>
    Public Function Point_3D_Insertion_CONDUCTEURS_JDB_POSITION(ByVal db As Teigha.DatabaseServices.Database, _
                                                               ByRef DataGridView_Departs As DataGridView, _
                                                               ByVal Int_Row As Integer, _
                                                               ByVal Str_handle_bloc_folio As String, _
                                                               ByVal Str_type_protection As String, _
                                                               ByVal Str_Niveau As String, _
                                                               ByVal Type_de_modif As Class_Read_Save_Schema.Type_modif_Protection) As Teigha.Geometry.Point3d


        ' The block name depends on the level: Haut picks the HAUT_ family and every other level
        ' the AVAL_ family. An unknown protection type gives "", so the grid lookup then misses
        ' unless the grid holds an empty name.
        Dim str_Nom_bloc_JDB As String = Fonction_Str_Nom_bloc_JDB(Str_type_protection, Type_de_modif)
        'recupérer le type de jdb
        Dim str_Type_jdb As String = CStr(DataGridView_Departs.Item("Column_Type_JDB", Int_Row).Value)
        'recherche le point realtif sur la purge
        Dim point3d_relatif As Teigha.Geometry.Point3d = Bloc_recuperer_information_position_disjoncteur(str_Nom_bloc_JDB, str_Type_jdb, Class_Read_Save_Schema.Type_PTS_BLOCS_JDB.FILS)
        'vérifier que le point3d n'est pas vide
        If point3d_relatif.X <> 0 Or point3d_relatif.Y <> 0 Then
            'si la coordonnées x est non nulle
            Dim Double_X_folio As Double
            Using Class_Outils As New Class_Outils_Schema
                Double_X_folio = Class_Outils.Position_X_Bloc_Handle(db, Str_handle_bloc_folio)
            End Using
            'calcule de la position absolue du disjoncteur
            If Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Bas Then
                ' Same sum as for the protection point; only the FILS entry of the grid differs.
                ' Protection and conductors of one rail can therefore sit at different offsets.
                Dim point3d_conducteurs_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Bas + point3d_relatif.Y, 0)
                Return point3d_conducteurs_absolue
            ElseIf Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Haut Then
                Dim point3d_conducteurs_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Haut + point3d_relatif.Y, 0)
                Return point3d_conducteurs_absolue
            ElseIf Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Milieu Then
                Dim point3d_conducteurs_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Milieu + point3d_relatif.Y, 0)
                Return point3d_conducteurs_absolue
            Else
                'Message erreur
            End If


        Else
            'message erreur
        End If

    End Function
    ''' <summary>
    ''' Third rail lookup. It reads the AVAL_PROTECTION entry of DataGridView_JDB_PTS. Like the
    ''' protection and FILS versions, it leaves without a Return when the relative point is (0, 0)
    ''' or the level is not Bas, Haut or Milieu, so the caller then receives the origin Point3d.
    ''' </summary>
    Public Function Point_3D_Insertion_ACCESSOIRE_JDB_POSITION(ByVal db As Teigha.DatabaseServices.Database, _
                                                               ByRef DataGridView_Departs As DataGridView, _
                                                               ByVal Int_Row As Integer, _
                                                               ByVal Str_handle_bloc_folio As String, _
                                                               ByVal Str_type_protection As String, _
                                                               ByVal Str_Niveau As String, _
                                                               ByVal Type_de_modif As Class_Read_Save_Schema.Type_modif_Protection) As Teigha.Geometry.Point3d


        ' The row's Column_Type_JDB cell holds the visibility name of the rail block. It is the
        ' second key of the grid lookup, after the block name built here.
        Dim str_Nom_bloc_JDB As String = Fonction_Str_Nom_bloc_JDB(Str_type_protection, Type_de_modif)
        'recupérer le type de jdb
        Dim str_Type_jdb As String = CStr(DataGridView_Departs.Item("Column_Type_JDB", Int_Row).Value)
        'recherche le point realtif sur la purge
        Dim point3d_relatif As Teigha.Geometry.Point3d = Bloc_recuperer_information_position_disjoncteur(str_Nom_bloc_JDB, str_Type_jdb, Class_Read_Save_Schema.Type_PTS_BLOCS_JDB.AVAL_PROTECTION)
        'vérifier que le point3d n'est pas vide
        If point3d_relatif.X <> 0 Or point3d_relatif.Y <> 0 Then
            'si la coordonnées x est non nulle
            Dim Double_X_folio As Double
            Using Class_Outils As New Class_Outils_Schema
                Double_X_folio = Class_Outils.Position_X_Bloc_Handle(db, Str_handle_bloc_folio)
            End Using
            'calcule de la position absolue du disjoncteur
            If Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Bas Then
                ' Example: folio X 500, AVAL_PROTECTION offset (10, 4) and bottom height 120 give
                ' (510, 124, 0).
                Dim point3d_conducteurs_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Bas + point3d_relatif.Y, 0)
                Return point3d_conducteurs_absolue
            ElseIf Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Haut Then
                Dim point3d_conducteurs_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Haut + point3d_relatif.Y, 0)
                Return point3d_conducteurs_absolue
            ElseIf Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Milieu Then
                Dim point3d_conducteurs_absolue As New Teigha.Geometry.Point3d(Double_X_folio + point3d_relatif.X, int_hauteur_insertion_JDB_Milieu + point3d_relatif.Y, 0)
                Return point3d_conducteurs_absolue
            Else
                'Message erreur
            End If


        Else
            'message erreur
        End If

    End Function

    ''' <summary>
    ''' Locks or unlocks the departure row's cells that depend on a rail point, after looking for a
    ''' DataGridView_JDB_PTS row whose block name, visibility and type all match. PROTECTION governs
    ''' the PROTECTION and ACCESSOIRE_PROTECTION cells, and AVAL_PROTECTION governs Column_Acc_JDB;
    ''' any other point type changes nothing. Unlocked cells take the back colour of the row's
    ''' Column_Type_JDB cell. Locked cells turn light grey, become read-only and lose their value.
    ''' </summary>
    Public Sub Datagridview_JDB_Figer_ou_liberer_colonne_disjocnteur_acc_JDB(ByRef DataGridView_Departs As DataGridView, _
                                                                            ByVal Int_row As Integer, _
                                                                            ByVal Str_Nom_bloc_JDB As String, _
                                                                            ByVal Str_Visibilité_JDB As String, _
                                                                            ByVal Str_nom_bloc_a_chercher As Class_Read_Save_Schema.Type_PTS_BLOCS_JDB _
                                                                            )
        'variable local
        Dim Bool_PTS_TROUVE As Boolean = False

        ' All three keys must match in one row. The first full match ends the search, so later
        ' duplicates never count. The type is compared with the enum member's name through
        ' ToString.
        For i As Integer = 0 To Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Rows.Count - 1

            'verfier le nom du bloc est bien le même
            If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Nom_bloc", i).Value = Str_Nom_bloc_JDB Then
                'verifier le type de visibilité
                If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Visibilite_bloc", i).Value = Str_Visibilité_JDB Then
                    'verifier le bloc recherche est un protection
                    If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Type", i).Value = Str_nom_bloc_a_chercher.ToString Then
                        'le nombre est trouve
                        Bool_PTS_TROUVE = True
                        Exit For
                    End If
                End If
            End If


        Next

        'si le bloc est trouvé
        If Bool_PTS_TROUVE = True Then
            'vérifier si protection
            If Str_nom_bloc_a_chercher = Class_Read_Save_Schema.Type_PTS_BLOCS_JDB.PROTECTION Then

                ' Copying the Column_Type_JDB colour, not a fixed one, keeps the unlocked cells
                ' the same colour as the rest of that row.
                DataGridView_Departs.Item("PROTECTION", Int_row).Style.BackColor = DataGridView_Departs.Item("Column_Type_JDB", Int_row).Style.BackColor
                DataGridView_Departs.Item("PROTECTION", Int_row).ReadOnly = False
                DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_row).Style.BackColor = DataGridView_Departs.Item("Column_Type_JDB", Int_row).Style.BackColor
                DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_row).ReadOnly = False

            End If

            If Str_nom_bloc_a_chercher = Class_Read_Save_Schema.Type_PTS_BLOCS_JDB.AVAL_PROTECTION Then

                DataGridView_Departs.Item("Column_Acc_JDB", Int_row).Style.BackColor = DataGridView_Departs.Item("Column_Type_JDB", Int_row).Style.BackColor
                DataGridView_Departs.Item("Column_Acc_JDB", Int_row).ReadOnly = False

            End If
        Else
            'si le bloc n'est pas trouvé
            If Str_nom_bloc_a_chercher = Class_Read_Save_Schema.Type_PTS_BLOCS_JDB.PROTECTION Then
                'grisé et interdire l'ecriture
                DataGridView_Departs.Item("PROTECTION", Int_row).Style.BackColor = Color.LightGray
                ' The value is cleared as well as locked, so no protection choice stays on a rail
                ' position that has no protection point.
                DataGridView_Departs.Item("PROTECTION", Int_row).ReadOnly = True
                DataGridView_Departs.Item("PROTECTION", Int_row).Value = ""
                DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_row).Style.BackColor = Color.LightGray
                DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_row).ReadOnly = True
                DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_row).Value = ""

            End If

            If Str_nom_bloc_a_chercher = Class_Read_Save_Schema.Type_PTS_BLOCS_JDB.AVAL_PROTECTION Then

                DataGridView_Departs.Item("Column_Acc_JDB", Int_row).Style.BackColor = Color.LightGray
                ' Same lock, grey and clear for the accessory cell when no AVAL_PROTECTION point
                ' exists.
                DataGridView_Departs.Item("Column_Acc_JDB", Int_row).ReadOnly = True
                DataGridView_Departs.Item("Column_Acc_JDB", Int_row).Value = ""

            End If
        End If
    End Sub

#Region "Focntion permettant de recupérer les coordonnees d'un bloc à partir d'un nom de bloc et une visibilite (coordonnées reltifs ds le bloc)"
    ''' <summary>
    ''' Scans DataGridView_JDB_PTS for the first row matching block name, visibility and point type,
    ''' and returns its Column_PTS_X and Column_PTS_Y as a relative point with Z 0. With no match
    ''' both coordinates stay 0, so the result is the origin. A row that really stores (0, 0) gives
    ''' the same value, and the callers treat both cases as not found.
    ''' </summary>
    Private Function Bloc_recuperer_information_position_disjoncteur(ByVal Str_Nom_bloc_JDB As String, _
                                                                     ByVal Str_Visibilité_JDB As String, _
                                                                     ByVal Str_nom_bloc_a_chercher As Class_Read_Save_Schema.Type_PTS_BLOCS_JDB _
                                                                     ) As Teigha.Geometry.Point3d
        'variable local
        Dim Bool_PTS_TROUVE As Boolean = False
        Dim double_pts_relatif_y As Double = 0
        Dim double_pts_relatif_x As Double = 0


        For i As Integer = 0 To Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Rows.Count - 1

            'verfier le nom du bloc est bien le même
            If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Nom_bloc", i).Value = Str_Nom_bloc_JDB Then
                'verifier le type de visibilité
                If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Visibilite_bloc", i).Value = Str_Visibilité_JDB Then
                    'verifier le bloc recherche est un protection
                    If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Type", i).Value = Str_nom_bloc_a_chercher.ToString Then
                        'recupérer les coordonnes
                        double_pts_relatif_x = Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_PTS_X", i).Value
                        ' The cell values reach these Doubles by implicit conversion, so a cell
                        ' whose text is not a number throws here.
                        double_pts_relatif_y = Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_PTS_Y", i).Value
                        'le nombre est trouve
                        Bool_PTS_TROUVE = True
                        Exit For
                    End If
                End If
            End If


        Next

        'creation du point3d
        Dim ptr_PTS As New Teigha.Geometry.Point3d(double_pts_relatif_x, double_pts_relatif_y, 0)
        'recupérer le resultat
        Return ptr_PTS


    End Function
#End Region


    ''' <summary>
    ''' Base point of the top rail: the folio block's X with no half-width shift, at the top rail
    ''' height. It is the same origin to which the *_JDB_POSITION methods add their grid offsets.
    ''' </summary>
    Public Function Point_3D_Insertion_JDB_POSITION_HAUT(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_folio As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double

        'récupération automatique de la valeur de la position X du bloc
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_folio)
        End Using
        Point_3D_Insertion_JDB_POSITION_HAUT = New Teigha.Geometry.Point3d(Double_X_folio, int_hauteur_insertion_JDB_Haut, 0)
    End Function
    ''' <summary>
    ''' Same as the top rail, at the middle rail height.
    ''' </summary>
    Public Function Point_3D_Insertion_JDB_POSITION_MILIEU(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_folio As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        'récupération automatique de la valeur de la position X du bloc
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_folio)
        End Using
        Point_3D_Insertion_JDB_POSITION_MILIEU = New Teigha.Geometry.Point3d(Double_X_folio, int_hauteur_insertion_JDB_Milieu, 0)
    End Function
    ''' <summary>
    ''' Same as the top rail, at the bottom rail height.
    ''' </summary>
    Public Function Point_3D_Insertion_JDB_POSITION_BAS(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_handle_bloc_folio As String) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        'récupération automatique de la valeur de la position X du bloc
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_Handle(db, Str_handle_bloc_folio)
        End Using
        Point_3D_Insertion_JDB_POSITION_BAS = New Teigha.Geometry.Point3d(Double_X_folio, int_hauteur_insertion_JDB_Bas, 0)
    End Function
    ''' <summary>
    ''' The next folio goes one folio width plus one gap to the right of the last one. Example: last
    ''' X 462, width 420 and gap 42 give X 924. Y and Z are always 0.
    ''' </summary>
    Public Function Point_3D_Insertion_Nouveau_Folio(ByVal db As Teigha.DatabaseServices.Database) As Teigha.Geometry.Point3d
        Dim Double_X_folio As Double
        'récupération automatique de la valeur de la position X du bloc
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_last_presentation(db)
        End Using
        ' A return of -1 from Position_X_Bloc_last_presentation is taken as "no folio yet", so the
        ' first folio sits at the origin.
        If Double_X_folio = -1 Then
            Point_3D_Insertion_Nouveau_Folio = New Teigha.Geometry.Point3d(0, 0, 0)
        Else
            Point_3D_Insertion_Nouveau_Folio = New Teigha.Geometry.Point3d(Double_X_folio + int_Largeur_folios + int_decallage_folios, 0, 0)
        End If
    End Function

    ''' <summary>
    ''' Departure n sits n slot widths to the right of the last folio's X, at the departure height.
    ''' Example: last X 924, width 40 and n 3 give X 1044. Here the X is used exactly as returned,
    ''' with no origin case for -1.
    ''' </summary>
    Public Function Point_3D_Insertion_Départ(ByVal db As Teigha.DatabaseServices.Database, ByVal Int_numero_depart As Integer) As Teigha.Geometry.Point3d

        Dim Double_X_folio As Double
        'récupération automatique de la valeur de la position X du bloc
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_last_presentation(db)
        End Using
        Point_3D_Insertion_Départ = New Teigha.Geometry.Point3d(Double_X_folio + (int_largeur_repere_départ * Int_numero_depart), int_hauteur_insertion_départ, 0)

    End Function

    ''' <summary>
    ''' The legend sits at the last folio's X itself, which is where the formula above would put a
    ''' departure with n = 0.
    ''' </summary>
    Public Function Point_3D_Insertion_Départ_Legende(ByVal db As Teigha.DatabaseServices.Database) As Teigha.Geometry.Point3d

        Dim Double_X_folio As Double
        'récupération automatique de la valeur de la position X du bloc
        Using Class_outils As New Class_Outils_Schema
            Double_X_folio = Class_outils.Position_X_Bloc_last_presentation(db)
        End Using
        Point_3D_Insertion_Départ_Legende = New Teigha.Geometry.Point3d(Double_X_folio, int_hauteur_insertion_départ, 0)

    End Function


    Public Function Int_Nombre_départ_par_folio() As Integer
        Int_Nombre_départ_par_folio = int_nombre_de_départ
    End Function
    ''' <summary>
    ''' Exact membership test against 40 connection block names: eight families, each with suffixes
    ''' 0 to 4. The table is rebuilt on every call. A name with anything extra, such as
    ''' "RAC_AUCUN_3_B", is rejected, unlike in the substring tests below.
    ''' </summary>
    Public Function Bool_test_bloc_RACCORDEMENT(ByVal Str_Nom_bloc As String) As Boolean

        Dim bool_element_trouver As Boolean = False
        'creation de la table pour la selection des éléments à resortir
        Dim dtb_element_a_selectionner As New DataTable
        dtb_element_a_selectionner.Columns.Add("Element")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_0")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_1")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_2")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_3")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_4")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_0")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_1")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_2")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_3")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_4")
        dtb_element_a_selectionner.Rows.Add("RAC_RENVOIS_0")
        dtb_element_a_selectionner.Rows.Add("RAC_RENVOIS_1")
        dtb_element_a_selectionner.Rows.Add("RAC_RENVOIS_2")
        dtb_element_a_selectionner.Rows.Add("RAC_RENVOIS_3")
        dtb_element_a_selectionner.Rows.Add("RAC_RENVOIS_4")
        dtb_element_a_selectionner.Rows.Add("RAC_AUCUN_0")
        dtb_element_a_selectionner.Rows.Add("RAC_AUCUN_1")
        dtb_element_a_selectionner.Rows.Add("RAC_AUCUN_2")
        dtb_element_a_selectionner.Rows.Add("RAC_AUCUN_3")
        dtb_element_a_selectionner.Rows.Add("RAC_AUCUN_4")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_0")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_1")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_2")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_3")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_4")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_0")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_1")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_2")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_3")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_4")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_TYPE_2_0")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_TYPE_2_1")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_TYPE_2_2")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_TYPE_2_3")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_TYPE_2_4")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_TYPE_2_0")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_TYPE_2_1")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_TYPE_2_2")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_TYPE_2_3")
        dtb_element_a_selectionner.Rows.Add("RAC_BORNES_+_BAES_TYPE_2_4")
        ' Both sides go through ToUpper, so letter case never decides a match.
        For i As Integer = 0 To dtb_element_a_selectionner.Rows.Count - 1
            Dim str_Valeur As String = dtb_element_a_selectionner.Rows(i).Item("Element").ToString.ToUpper
            If Str_Nom_bloc.ToUpper = str_Valeur Then
                bool_element_trouver = True
                Exit For
            End If
        Next

        Return bool_element_trouver

    End Function

#Region "tests de blocs..."

    ''' <summary>
    ''' Substring test: true when the upper-cased name contains any of the four accessory names
    ''' anywhere. Example: "ADD_CONTACT_NO_3" contains "ADD_CONTACT_NO".
    ''' </summary>
    Public Function Bool_test_bloc_Accessoire_Protection(ByVal Str_Nom_bloc As String) As Boolean

        Dim bool_element_trouver As Boolean = False
        'creation de la table pour la selection des éléments à resortir
        Dim dtb_element_a_selectionner As New DataTable
        dtb_element_a_selectionner.Columns.Add("Element")
        dtb_element_a_selectionner.Rows.Add("ADD_Bobine_MX")
        dtb_element_a_selectionner.Rows.Add("ADD_Contact_NO")
        dtb_element_a_selectionner.Rows.Add("ADD_Contact_NF")
        dtb_element_a_selectionner.Rows.Add("ADD_Contact_SD")
        For i As Integer = 0 To dtb_element_a_selectionner.Rows.Count - 1
            Dim str_Valeur As String = dtb_element_a_selectionner.Rows(i).Item("Element").ToString.ToUpper
            ' InStr returns a 1-based position, or 0 when the text is absent, so <> 0 means found.
            If InStr(Str_Nom_bloc.ToUpper, str_Valeur) <> 0 Then
                bool_element_trouver = True
                Exit For
            End If
        Next

        Return bool_element_trouver

    End Function


    ''' <summary>
    ''' Same substring test against 22 names of elements placed after the protection. Example:
    ''' "ELEM_CONTACTEUR_3" contains "ELEM_CONTACTEUR", so it passes.
    ''' </summary>
    Public Function Bool_test_bloc_apres_disjoncteur(ByVal Str_Nom_bloc As String) As Boolean

        Dim bool_element_trouver As Boolean = False
        'creation de la table pour la selection des éléments à resortir
        Dim dtb_element_a_selectionner As New DataTable
        dtb_element_a_selectionner.Columns.Add("Element")
        dtb_element_a_selectionner.Rows.Add("Elem_Telerupteur")
        dtb_element_a_selectionner.Rows.Add("Elem_Horloge")
        dtb_element_a_selectionner.Rows.Add("Elem_Contacteur")
        dtb_element_a_selectionner.Rows.Add("Elem_Telecommande_BAES")
        dtb_element_a_selectionner.Rows.Add("Elem_Symbole_Horloge")
        dtb_element_a_selectionner.Rows.Add("Elem_Inter_crepusculaire")
        dtb_element_a_selectionner.Rows.Add("Elem_Cpi")
        dtb_element_a_selectionner.Rows.Add("Elem_Parafoudre")
        dtb_element_a_selectionner.Rows.Add("Elem_Raccord_sous_protection")
        dtb_element_a_selectionner.Rows.Add("Elem_1_Prise")
        dtb_element_a_selectionner.Rows.Add("Elem_2_Prises")
        dtb_element_a_selectionner.Rows.Add("Elem_3_Prises")
        dtb_element_a_selectionner.Rows.Add("Elem_Aucun")
        dtb_element_a_selectionner.Rows.Add("Elem_Renvoi")
        dtb_element_a_selectionner.Rows.Add("Elem_Voyant")
        dtb_element_a_selectionner.Rows.Add("Elem_Centrale_de_mesure")
        dtb_element_a_selectionner.Rows.Add("Elem_Transformateur")
        dtb_element_a_selectionner.Rows.Add("Elem_Alimentation")
        dtb_element_a_selectionner.Rows.Add("Elem_Compteur_Direct")
        dtb_element_a_selectionner.Rows.Add("Elem_Compteur_avec_renvois")
        dtb_element_a_selectionner.Rows.Add("ELEM_RACCORDEMENT_GAUCHE")
        dtb_element_a_selectionner.Rows.Add("ELEM_RACCORDEMENT_DROIT")
        For i As Integer = 0 To dtb_element_a_selectionner.Rows.Count - 1
            Dim str_Valeur As String = dtb_element_a_selectionner.Rows(i).Item("Element").ToString.ToUpper
            If InStr(Str_Nom_bloc.ToUpper, str_Valeur) <> 0 Then
                bool_element_trouver = True
                Exit For
            End If
        Next

        Return bool_element_trouver

    End Function


    ''' <summary>
    ''' Prefix test: the first four characters are compared to "JDB_" with case ignored, so
    ''' "jdb_rail_3" passes. Any exception inside the Try reports False.
    ''' </summary>
    Public Function Bool_test_bloc_JDB(ByVal Str_Nom_bloc As String) As Boolean

        Dim bool_element_trouver As Boolean = False

        Try
            If Left(Str_Nom_bloc, 4) = "JDB_" Then
                bool_element_trouver = True
            End If

        Catch
            bool_element_trouver = False

        End Try

        Return bool_element_trouver

    End Function
    ''' <summary>
    ''' Passes when "ELEMGEN_" occurs anywhere in the name, under a text comparison that ignores
    ''' case.
    ''' </summary>
    Public Function Bool_test_bloc_Element_sur_JDB(ByVal Str_Nom_bloc As String) As Boolean

        Dim bool_element_trouver As Boolean = False

        If InStr(Str_Nom_bloc, "ELEMGEN_", CompareMethod.Text) <> 0 Then
            bool_element_trouver = True
        End If

        Return bool_element_trouver

    End Function

    ''' <summary>
    ''' Exact, case-insensitive test against 45 upstream connection names. The Aval and Amont
    ''' families end in 0 to 4, while the GENERAL family ends in 1 to 5.
    ''' </summary>
    Public Function Bool_test_bloc_RACCORDEMENT_AMONT(ByVal Str_Nom_bloc As String) As Boolean

        Dim bool_element_trouver As Boolean = False
        'creation de la table pour la selection des éléments à resortir
        Dim dtb_element_a_selectionner As New DataTable
        dtb_element_a_selectionner.Columns.Add("Element")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_0")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_2_0")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_2_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_2_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_2_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_2_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_3_0")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_3_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_3_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_3_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Aval_-_Phase_3_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_0")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_2_0")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_2_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_2_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_2_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_2_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_3_0")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_3_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_3_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_3_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_Sur_JDB_Amont_-_Phase_3_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_2_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_2_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_2_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_2_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_2_5")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_3_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_3_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_3_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_3_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_-_PHASE_3_5")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_1")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_2")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_3")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_4")
        dtb_element_a_selectionner.Rows.Add("RACAMONT_GENERAL_SUR_JDB_5")

        For i As Integer = 0 To dtb_element_a_selectionner.Rows.Count - 1
            Dim str_Valeur As String = dtb_element_a_selectionner.Rows(i).Item("Element").ToString.ToUpper
            If Str_Nom_bloc.ToUpper = str_Valeur Then
                bool_element_trouver = True
                Exit For
            End If
        Next

        Return bool_element_trouver

    End Function

    ''' <summary>
    ''' A name counts as a protection block when it contains DISJ_, INT_, SECT_ or AUC_ anywhere,
    ''' with case ignored. The order of the tests only decides which branch runs, not the result.
    ''' </summary>
    Public Function Bool_test_bloc_protection(ByVal Str_Nom_bloc As String) As Boolean
        Dim bool_element_trouver As Boolean = False

        If InStr(Str_Nom_bloc, "DISJ_", CompareMethod.Text) <> 0 Then
            bool_element_trouver = True
        Else
            If InStr(Str_Nom_bloc, "INT_", CompareMethod.Text) <> 0 Then
                bool_element_trouver = True
            Else
                If InStr(Str_Nom_bloc, "SECT_", CompareMethod.Text) <> 0 Then
                    bool_element_trouver = True
                Else
                    If InStr(Str_Nom_bloc, "AUC_", CompareMethod.Text) <> 0 Then
                        bool_element_trouver = True
                    End If
                End If
            End If
        End If

        Return bool_element_trouver
    End Function


#End Region

#Region "Renoiur type protection"
    ''' <summary>
    ''' Maps the last character of a block name to a type label: 0 Unifilaire, 1 Uni+Neutre, 2 Mono,
    ''' 3 Tri, 4 Tétra, 5 Tri TNC-TNS; anything else gives "". Example: "DISJ_16A_3" gives "Tri".
    ''' </summary>
    Public Function Str_Retourne_type_protection_derniere_lettre(ByVal Str_Nom_bloc As String) As String

        Dim derniere_lettre_element As String
        Dim retour_Type_protection As String = ""
        derniere_lettre_element = Right(Str_Nom_bloc, 1)

        If derniere_lettre_element = "0" Then
            retour_Type_protection = "Unifilaire"
        Else
            If derniere_lettre_element = "1" Then
                retour_Type_protection = "Uni+Neutre"
            Else
                If derniere_lettre_element = "2" Then
                    retour_Type_protection = "Mono"
                Else
                    If derniere_lettre_element = "3" Then
                        retour_Type_protection = "Tri"
                    Else
                        If derniere_lettre_element = "5" Then
                            retour_Type_protection = "Tri TNC-TNS"
                        Else
                            If derniere_lettre_element = "4" Then
                                retour_Type_protection = "Tétra"
                            Else
                                'erreur
                            End If
                        End If
                    End If
                End If
            End If

        End If

        Return retour_Type_protection

    End Function

    ''' <summary>
    ''' c'est un renvoi les informations de type de protections
    ''' </summary>
    ''' <param name="Str_Nom_bloc">c'est le nom du bloc (jdb ou autre).</param>
    ''' <returns>renvoi une chaine de caractere</returns>
    ''' <remarks></remarks>
    Public Function Str_Retourne_type_protection(ByVal Str_Nom_bloc As String) As String

        Dim derniere_lettre_element As String
        Dim retour_Type_protection As String = ""
        ' Same mapping as Str_Retourne_type_protection_derniere_lettre, except that a final "0"
        ' gives "" here.
        derniere_lettre_element = Right(Str_Nom_bloc, 1)

        If derniere_lettre_element = "1" Then
            retour_Type_protection = "Uni+Neutre"
        Else
            If derniere_lettre_element = "2" Then
                retour_Type_protection = "Mono"
            Else
                If derniere_lettre_element = "3" Then
                    retour_Type_protection = "Tri"
                Else
                    If derniere_lettre_element = "5" Then
                        retour_Type_protection = "Tri TNC-TNS"
                    Else
                        If derniere_lettre_element = "4" Then
                            retour_Type_protection = "Tétra"
                        Else
                            'erreur
                        End If
                    End If
                End If
            End If
        End If

        Return retour_Type_protection

    End Function

    ''' <summary>
    ''' Rail type from the last character. Digits 0 to 4 map as in the protection mapping, while 5
    ''' and any other character give "".
    ''' </summary>
    Public Function Str_Retourne_type_JDB(ByVal Str_Nom_bloc As String) As String

        Dim derniere_lettre_element As String
        Dim retour_Type_protection As String = ""
        derniere_lettre_element = Right(Str_Nom_bloc, 1)

        If derniere_lettre_element = "0" Then
            retour_Type_protection = "Unifilaire"
        Else
            If derniere_lettre_element = "1" Then
                retour_Type_protection = "Uni+Neutre"
            Else
                If derniere_lettre_element = "2" Then
                    retour_Type_protection = "Mono"
                Else
                    If derniere_lettre_element = "3" Then
                        retour_Type_protection = "Tri"

                    Else
                        If derniere_lettre_element = "4" Then
                            retour_Type_protection = "Tétra"
                        Else
                            'erreur
                        End If
                    End If
                End If
            End If

        End If

        Return retour_Type_protection

    End Function

    ''' <summary>
    ''' Finds the symbol label whose formatted name occurs in the block name. Each non-empty item
    ''' becomes "ELEMGEN_" plus its upper-case text, with spaces as underscores, and is searched for
    ''' inside the upper-cased block name. The first hit wins, so list order matters when one
    ''' label's form is contained in another's.
    ''' </summary>
    Public Function Str_Retourne_Symbole_ELEMENT_SUR_JDB(ByVal Str_Nom_bloc As String, ByRef Combobox_liste_Symbole As ComboBox) As String
        Dim str_mise_en_Forme As String
        Dim retour_Type_Symbole As String = ""
        For i As Integer = 0 To Combobox_liste_Symbole.Items.Count - 1
            'verification que la combobox n'est pas vide
            If Not Combobox_liste_Symbole.Items.Item(i) = "" Then
                str_mise_en_Forme = Str_Mise_en_forme_Symbole_ELEMENT_SUR_JDB(CStr(Combobox_liste_Symbole.Items.Item(i)))
                If InStr(Str_Nom_bloc.ToUpper, str_mise_en_Forme) <> 0 Then
                    retour_Type_Symbole = CStr(Combobox_liste_Symbole.Items.Item(i))
                    Exit For
                End If
            End If

        Next

        Return retour_Type_Symbole
    End Function

    ''' <summary>
    ''' Reverses the JDB_ naming. It drops the last two characters (the "_n" suffix) and then needs
    ''' an exact match with "JDB_" plus the formatted item. Example: "JDB_PEIGNE_4" becomes
    ''' "JDB_PEIGNE" and matches the item "Peigne".
    ''' </summary>
    Public Function Str_Retourne_Symbole_JDB(ByVal Str_Nom_bloc As String, ByRef Combobox_liste_Symbole As ComboBox) As String
        Dim str_mise_en_Forme As String
        Dim retour_Type_Symbole As String = ""
        For i As Integer = 0 To Combobox_liste_Symbole.Items.Count - 1
            'verification que la combobox n'est pas vide
            If Not Combobox_liste_Symbole.Items.Item(i) = "" Then
                str_mise_en_Forme = Str_Mise_en_forme_Symbole_JDB(CStr(Combobox_liste_Symbole.Items.Item(i)))

                ' The suffix is taken to be two characters long. A name shorter than two
                ' characters gives Mid a negative length, which Mid rejects with an exception.
                Dim Retour_temp As String = Mid(Str_Nom_bloc.ToUpper, 1, (Str_Nom_bloc.Length - 2))

                If Retour_temp = str_mise_en_Forme Then
                    retour_Type_Symbole = CStr(Combobox_liste_Symbole.Items.Item(i))
                    Exit For
                End If
            End If

        Next

        Return retour_Type_Symbole
    End Function


    ''' <summary>
    ''' Finds the protection family by substring: DISJ, INT, SEC and AUC are tested in that order
    ''' with case ignored, and the first hit decides; no hit gives "". The tokens here have no
    ''' underscore, unlike in Bool_test_bloc_protection.
    ''' </summary>
    Public Function Str_Retourne_protection(ByVal Str_Nom_bloc As String) As String

        Dim derniere_lettre_element As String
        Dim retour_Type_protection As String = ""
        derniere_lettre_element = Left(Str_Nom_bloc, 8)

        If InStr(Str_Nom_bloc, "DISJ", CompareMethod.Text) <> 0 Then
            retour_Type_protection = "Disjoncteur"
        Else
            If InStr(Str_Nom_bloc, "INT", CompareMethod.Text) <> 0 Then
                retour_Type_protection = "Interrupteur"
            Else
                If InStr(Str_Nom_bloc, "SEC", CompareMethod.Text) <> 0 Then
                    retour_Type_protection = "Sectionneur"
                Else
                    If InStr(Str_Nom_bloc, "AUC", CompareMethod.Text) <> 0 Then
                        retour_Type_protection = "Aucune"
                    Else
                        'erreur
                    End If
                End If
            End If
        End If

        Return retour_Type_protection

    End Function
#End Region


#Region "mise en forme"

    ''' <summary>
    ''' Formatting rule shared by the label lookups: prefix plus upper-case label, with spaces
    ''' turned into underscores and other characters kept. Example: "Bornes + BAES" gives
    ''' "RAC_BORNES_+_BAES", the stem of the RAC_BORNES_+_BAES_0 to _4 names.
    ''' </summary>
    Public Function Str_Mise_en_forme_element_RACCORDEMENT(ByVal Str_Element As String) As String
        Dim Str_retour As String = "RAC_" & Str_Element.ToUpper
        'remplacer les caracteres interdits
        Str_retour = Replace(Str_retour, " ", "_")
        Return Str_retour
    End Function
    Public Function Str_Mise_en_forme_element_apres_protection(ByVal Str_Element As String) As String
        Dim Str_retour As String = "ELEM_" & Str_Element.ToUpper
        'remplacer les caracteres interdits
        Str_retour = Replace(Str_retour, " ", "_")
        Return Str_retour
    End Function
    Public Function Str_Mise_en_forme_element_ACCESSOIRE_protection(ByVal Str_Element As String) As String
        Dim Str_retour As String = "ADD_" & Str_Element.ToUpper
        'remplacer les caracteres interdits
        Str_retour = Replace(Str_retour, " ", "_")
        Return Str_retour
    End Function
    ''' <summary>
    ''' Example: "Sur JDB Aval - Phase 2" gives "RACAMONT_SUR_JDB_AVAL_-_PHASE_2". With "_3"
    ''' appended, this is one of the names Bool_test_bloc_RACCORDEMENT_AMONT accepts.
    ''' </summary>
    Public Function Str_Mise_en_forme_element_RAC_AMONT(ByVal Str_Element As String) As String
        Dim Str_retour As String = "RACAMONT_" & Str_Element.ToUpper
        'remplacer les caracteres interdits
        Str_retour = Replace(Str_retour, " ", "_")
        Return Str_retour
    End Function
    ''' <summary>
    ''' Produces the ELEMGEN_ stem that Bool_test_bloc_Element_sur_JDB looks for.
    ''' </summary>
    Public Function Str_Mise_en_forme_Symbole_ELEMENT_SUR_JDB(ByVal Str_Element As String) As String
        Dim Str_retour As String = "ELEMGEN_" & Str_Element.ToUpper
        'remplacer les caracteres interdits
        Str_retour = Replace(Str_retour, " ", "_")
        Return Str_retour
    End Function

    ''' <summary>
    ''' Produces the JDB_ stem that Bool_test_bloc_JDB recognises by its first four characters.
    ''' </summary>
    Public Function Str_Mise_en_forme_Symbole_JDB(ByVal Str_Element As String) As String
        Dim Str_retour As String = "JDB_" & Str_Element.ToUpper
        'remplacer les caracteres interdits
        Str_retour = Replace(Str_retour, " ", "_")
        Return Str_retour
    End Function
#End Region

#Region "widget ocx boite de liste apre/avant"
    ''' <summary>
    ''' Maps a block name back to the APRES_PROT combo item whose ELEM_ form occurs in it. The first
    ''' hit in item order wins, and no hit gives "". The column must exist and be a
    ''' DataGridViewComboBoxColumn for the CType and Items access to work.
    ''' </summary>
    Public Function Str_Retourne_APRES_protection(ByVal Str_Nom_bloc As String, ByRef DataGridView_Departs As DataGridView) As String
        Dim str_mise_en_Forme As String
        Dim retour_Type_APRES_protection As String = ""
        Dim allElements As DataGridViewComboBoxColumn = CType(DataGridView_Departs.Columns("APRES_PROT"), DataGridViewComboBoxColumn)
        For i As Integer = 0 To allElements.Items.Count - 1
            'verification que la combobox n'est pas vide
            If Not allElements.Items.Item(i) = "" Then
                str_mise_en_Forme = Str_Mise_en_forme_element_apres_protection(CStr(allElements.Items.Item(i)))

                If InStr(Str_Nom_bloc.ToUpper, str_mise_en_Forme) <> 0 Then
                    retour_Type_APRES_protection = CStr(allElements.Items.Item(i))
                    Exit For
                End If
            End If

        Next

        Return retour_Type_APRES_protection
    End Function
    ''' <summary>
    ''' Same substring lookup, using the ADD_ form over the ACCESSOIRE_PROTECTION items.
    ''' </summary>
    Public Function Str_Retourne_ACCESSOIRE_PROTECTION(ByVal Str_Nom_bloc As String, ByRef DataGridView_Departs As DataGridView) As String
        Dim str_mise_en_Forme As String
        Dim retour_Type_ACCESSOIRE_PROTECTION As String = ""
        Dim allElements As DataGridViewComboBoxColumn = CType(DataGridView_Departs.Columns("ACCESSOIRE_PROTECTION"), DataGridViewComboBoxColumn)
        For i As Integer = 0 To allElements.Items.Count - 1
            'verification que la combobox n'est pas vide
            If Not allElements.Items.Item(i) = "" Then
                str_mise_en_Forme = Str_Mise_en_forme_element_ACCESSOIRE_protection(CStr(allElements.Items.Item(i)))

                If InStr(Str_Nom_bloc.ToUpper, str_mise_en_Forme) <> 0 Then
                    retour_Type_ACCESSOIRE_PROTECTION = CStr(allElements.Items.Item(i))
                    Exit For
                End If
            End If

        Next

        Return retour_Type_ACCESSOIRE_PROTECTION
    End Function

#End Region

#Region "Nom des bloc en fonctoin type disjoncteur + moimoc"
    ''' <summary>
    ''' Strips the two-character suffix, then needs an exact match with the RACAMONT_ form of an
    ''' AMONT_RAC item. Example: "RACAMONT_GENERAL_SUR_JDB_5" becomes "RACAMONT_GENERAL_SUR_JDB",
    ''' which matches an item "General sur JDB".
    ''' </summary>
    Public Function Str_Retourne_RAC_AMONT(ByVal Str_Nom_bloc As String, ByRef DataGridView_Departs As DataGridView) As String
        Dim str_mise_en_Forme As String
        Dim retour_Type_Raccordement_amont As String = ""
        Dim Name_bloc_1 As String
        Dim allElements As DataGridViewComboBoxColumn = CType(DataGridView_Departs.Columns("AMONT_RAC"), DataGridViewComboBoxColumn)
        ' Left with a negative length throws, so a name shorter than two characters stops the
        ' lookup with an exception.
        Name_bloc_1 = Left(Str_Nom_bloc.ToUpper, (Str_Nom_bloc.Length - 2))
        For i As Integer = 0 To allElements.Items.Count - 1
            'verification que la combobox n'est pas vide
            If Not allElements.Items.Item(i) = "" Then
                str_mise_en_Forme = Str_Mise_en_forme_element_RAC_AMONT(CStr(allElements.Items.Item(i)))

                If Name_bloc_1 = str_mise_en_Forme Then
                    retour_Type_Raccordement_amont = CStr(allElements.Items.Item(i))
                    Exit For
                End If
            End If

        Next
        Return retour_Type_Raccordement_amont
    End Function
    ''' <summary>
    ''' Same exact match, using the RAC_ form over the RACCORDEMENT items. Matching exactly keeps
    ''' the item "Bornes" ("RAC_BORNES") from matching the stripped name "RAC_BORNES_+_BAES", which
    ''' a substring test would accept.
    ''' </summary>
    Public Function Str_Retourne_RACCORDEMENT(ByVal Str_Nom_bloc As String, ByRef DataGridView_Departs As DataGridView) As String
        Dim str_mise_en_Forme As String
        Dim retour_Type_Raccordement As String = ""
        Dim Name_bloc_1 As String
        Dim allElements As DataGridViewComboBoxColumn = CType(DataGridView_Departs.Columns("RACCORDEMENT"), DataGridViewComboBoxColumn)
        Name_bloc_1 = Left(Str_Nom_bloc.ToUpper, (Str_Nom_bloc.Length - 2))
        For i As Integer = 0 To allElements.Items.Count - 1
            'verification que la combobox n'est pas vide
            If Not allElements.Items.Item(i) = "" Then
                str_mise_en_Forme = Str_Mise_en_forme_element_RACCORDEMENT(CStr(allElements.Items.Item(i)))

                If Name_bloc_1 = str_mise_en_Forme Then
                    retour_Type_Raccordement = CStr(allElements.Items.Item(i))
                    Exit For
                End If
            End If

        Next

        Return retour_Type_Raccordement
    End Function

    ''' <summary>
    ''' Downstream connection block name. With the single-line checkbox ticked, the suffix is 0
    ''' whatever the type. Otherwise Mono gives 2, Tri 3, Tétra 4 and Uni+Neutre 1, and any other
    ''' type, including "Tri TNC-TNS" and "Unifilaire", gives "". The comparisons ignore case, so
    ''' "mono" also gives suffix 2.
    ''' </summary>
    Public Function Str_Nom_bloc_RACCORDEMENT(ByVal type_protection As String) As String
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
            Dim retour_Type_JDB As String = ""
            If type_protection = "Mono" Then
                Return "DRANERO_RACCORDEMENT_AVAL_2"
            Else
                If type_protection = "Tétra" Then
                    Return "DRANERO_RACCORDEMENT_AVAL_4"
                Else
                    If type_protection = "Tri" Then
                        Return "DRANERO_RACCORDEMENT_AVAL_3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Return "DRANERO_RACCORDEMENT_AVAL_1"
                        Else
                            Return ""
                        End If
                    End If
                End If
            End If
        Else
            Return "DRANERO_RACCORDEMENT_AVAL_0"
        End If

    End Function
    ''' <summary>
    ''' Same checkbox and type rule for the block placed after the protection.
    ''' </summary>
    Public Function Str_Nom_bloc_APRES_PROT(ByVal type_protection As String) As String
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
            Dim retour_Type_JDB As String = ""
            If type_protection = "Mono" Then
                Return "DRANERO_APRES_LA_PROTECTION_2"
            Else
                If type_protection = "Tétra" Then
                    Return "DRANERO_APRES_LA_PROTECTION_4"
                Else
                    If type_protection = "Tri" Then
                        Return "DRANERO_APRES_LA_PROTECTION_3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Return "DRANERO_APRES_LA_PROTECTION_1"
                        Else
                            Return ""
                        End If
                    End If
                End If
            End If
        Else
            Return "DRANERO_APRES_LA_PROTECTION_0"
        End If

    End Function
    ''' <summary>
    ''' Same rule for the protection accessory block.
    ''' </summary>
    Public Function Str_Nom_bloc_ACCESSOIRE_PROTECTION(ByVal type_protection As String) As String
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
            Dim retour_Type_JDB As String = ""
            If type_protection = "Mono" Then
                Return "DRANERO_ACCESSOIRE_2"
            Else
                If type_protection = "Tétra" Then
                    Return "DRANERO_ACCESSOIRE_4"
                Else
                    If type_protection = "Tri" Then
                        Return "DRANERO_ACCESSOIRE_3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Return "DRANERO_ACCESSOIRE_1"
                        Else
                            Return ""
                        End If
                    End If
                End If
            End If
        Else
            Return "DRANERO_ACCESSOIRE_0"
        End If

    End Function
    ''' <summary>
    ''' Same rule for the accessory block on a rail.
    ''' </summary>
    Public Function Str_Nom_bloc_ACCESSOIRE_JDB_PROTECTION(ByVal type_protection As String) As String
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
            Dim retour_Type_JDB As String = ""
            If type_protection = "Mono" Then
                Return "DRANERO_JDB_ACCESSOIRE_2"
            Else
                If type_protection = "Tétra" Then
                    Return "DRANERO_JDB_ACCESSOIRE_4"
                Else
                    If type_protection = "Tri" Then
                        Return "DRANERO_JDB_ACCESSOIRE_3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Return "DRANERO_JDB_ACCESSOIRE_1"
                        Else
                            Return ""
                        End If
                    End If
                End If
            End If
        Else
            Return "DRANERO_JDB_ACCESSOIRE_0"
        End If

    End Function
    ''' <summary>
    ''' Same rule for the protection block itself.
    ''' </summary>
    Public Function Str_Nom_bloc_Protection(ByVal type_protection As String) As String
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
            Dim retour_Type_JDB As String = ""
            If type_protection = "Mono" Then
                Return "DRANERO_PROTECTION_2"
            Else
                If type_protection = "Tétra" Then
                    Return "DRANERO_PROTECTION_4"
                Else
                    If type_protection = "Tri" Then
                        Return "DRANERO_PROTECTION_3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Return "DRANERO_PROTECTION_1"
                        Else
                            Return ""
                        End If
                    End If
                End If
            End If
        Else
            Return "DRANERO_PROTECTION_0"
        End If

    End Function
    ''' <summary>
    ''' Only JDB_Haut selects the HAUT_ block; Milieu and Bas both use AVAL_. The suffix then
    ''' follows the same checkbox and type rule as Str_Nom_bloc_RACCORDEMENT. For example "Tri" at
    ''' JDB_Bas with the checkbox clear gives "DRANERO_JDB_AVAL_3".
    ''' </summary>
    Public Function Fonction_Str_Nom_bloc_JDB(ByVal Type_protection As String, ByVal Type_de_modif As Class_Read_Save_Schema.Type_modif_Protection) As String
        Dim Str_debut_nom_bloc As String = ""
        'choix du type de bloc JDB à modifier
        If Type_de_modif = Class_Read_Save_Schema.Type_modif_Protection.JDB_Haut Then
            Str_debut_nom_bloc = "DRANERO_JDB_HAUT_"
        Else
            Str_debut_nom_bloc = "DRANERO_JDB_AVAL_"
        End If
        ' The checkbox and the type choose the digit exactly as in Str_Nom_bloc_Protection, and
        ' the digit is appended to the prefix chosen above.
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
            Dim retour_Type_JDB As String = ""
            If Type_protection = "Mono" Then
                Return Str_debut_nom_bloc & "2"
            Else
                If Type_protection = "Tétra" Then
                    Return Str_debut_nom_bloc & "4"
                Else
                    If Type_protection = "Tri" Then
                        Return Str_debut_nom_bloc & "3"
                    Else
                        If Type_protection = "Uni+Neutre" Then
                            Return Str_debut_nom_bloc & "1"
                        Else
                            Return ""
                        End If
                    End If
                End If
            End If
        Else
            Return Str_debut_nom_bloc & "0"
        End If

    End Function
    ''' <summary>
    ''' Upstream connection block name, using the same checkbox and type rule. The result depends
    ''' only on type_protection and the checkbox.
    ''' </summary>
    Public Function Str_Nom_bloc_RAC_AMONT(ByVal type_protection As String, ByVal Type_raccordement As String) As String
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
            Dim retour_Type_JDB As String = ""
            If type_protection = "Mono" Then
                Return "DRANERO_RACCORDEMENT_AMONT_2"
            Else
                If type_protection = "Tétra" Then
                    Return "DRANERO_RACCORDEMENT_AMONT_4"
                Else
                    If type_protection = "Tri" Then
                        Return "DRANERO_RACCORDEMENT_AMONT_3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Return "DRANERO_RACCORDEMENT_AMONT_1"
                        Else
                            Return ""
                        End If
                    End If
                End If
            End If
        Else
            Return "DRANERO_RACCORDEMENT_AMONT_0"
        End If

    End Function

    ''' <summary>
    ''' Unlike the DRANERO names, this ignores the single-line checkbox and maps "Unifilaire"
    ''' directly to 0. An empty symbol or an unknown type gives "". For example "Rail A" with "Tri"
    ''' gives "JDB_RAIL_A_3", which Str_Retourne_Symbole_JDB maps back to "Rail A".
    ''' </summary>
    Public Function Str_Nom_bloc_JDB(ByVal Str_Symbole As String, ByVal type_protection As String) As String
        ' An empty symbol returns "" before any formatting takes place.
        If Str_Symbole = "" Then
            Str_Nom_bloc_JDB = ""
            Exit Function
        Else
            Dim retour_nom_partie1 As String = Str_Mise_en_forme_Symbole_JDB(Str_Symbole)
            Dim retour_nom_partie2 As String = ""
            If type_protection = "Mono" Then
                retour_nom_partie2 = "2"
            Else
                If type_protection = "Tétra" Then
                    retour_nom_partie2 = "4"
                Else
                    If type_protection = "Tri" Then
                        retour_nom_partie2 = "3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            retour_nom_partie2 = "1"
                        Else
                            If type_protection = "Unifilaire" Then
                                retour_nom_partie2 = "0"
                            Else
                                Return ""
                            End If
                        End If
                    End If
                End If
            End If
            Dim Retour_nom As String = ""

            ' Every known type has set a digit above and unknown types returned early, so the join
            ' always runs when this line is reached.
            If retour_nom_partie2 <> "" Then
                Retour_nom = retour_nom_partie1 & "_" & retour_nom_partie2
            End If

            Return Retour_nom

        End If

    End Function
    ''' <summary>
    ''' Builds the ELEMGEN_ name of an element on a rail from its label and type, using the same
    ''' digits as Str_Nom_bloc_JDB, with Unifilaire as 0. Example: "Voyant" with "Mono" gives
    ''' "ELEMGEN_VOYANT_2". Bool_test_bloc_Element_sur_JDB accepts that name, and
    ''' Str_Retourne_Symbole_ELEMENT_SUR_JDB maps it back to "Voyant" when the list holds that item.
    ''' </summary>
    Public Function Str_Nom_bloc_JDB_Element_Apres_protection_JDB(ByVal Str_Symbole As String, ByVal type_protection As String) As String
        ' An empty symbol returns "" before any formatting, as in Str_Nom_bloc_JDB.
        If Str_Symbole = "" Then
            Str_Nom_bloc_JDB_Element_Apres_protection_JDB = ""
            Exit Function
        Else
            Dim retour_nom_partie1 As String = Str_Mise_en_forme_Symbole_ELEMENT_SUR_JDB(Str_Symbole)
            Dim retour_nom_partie2 As String = ""
            If type_protection = "Mono" Then
                retour_nom_partie2 = "2"
            Else
                If type_protection = "Tétra" Then
                    retour_nom_partie2 = "4"
                Else
                    If type_protection = "Tri" Then
                        retour_nom_partie2 = "3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            retour_nom_partie2 = "1"
                        Else
                            If type_protection = "Unifilaire" Then
                                retour_nom_partie2 = "0"
                            Else
                                Return ""
                            End If
                        End If
                    End If
                End If
            End If
            Dim Retour_nom As String = ""

            If retour_nom_partie2 <> "" Then
                Retour_nom = retour_nom_partie1 & "_" & retour_nom_partie2
            End If

            Return Retour_nom

        End If

    End Function
#End Region

End Class
