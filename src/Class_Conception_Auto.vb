' Builds a complete electrical schematic drawing from the answers on the automatic-design form. It
' wipes the drawing, adds the cover and summary folios, then fills folios with boards (JDB),
' meters, departures, BAES rows and relay blocks. At the end it refreshes the host form, runs
' numbering, saves, and optionally exports. Importer must run before
' Creation_Schema_AUTOMATIQUEMENT. Every write targets the grey row of the newest folio plus
' Int_decallage_ligne_en_cours, and a new folio opens whenever that offset reaches
' Int_nombre_de_ligne_par_folio. Option Compare Text makes every = string test in the file
' case-insensitive.
Option Compare Text

Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Math
Imports Teigha.Geometry
Imports System.Net.Mime.MediaTypeNames
Imports System.Data.SqlClient

''' <summary>
''' Holds the drawing cursor and the three phase-rotation values for one generation run. The
''' rotation fields are read from the parameter form when the instance is built, and
''' Creation_Schema_AUTOMATIQUEMENT never resets them. Running it twice on the same instance
''' therefore continues each rotation from where the previous run stopped instead of restarting it.
''' </summary>
Public Class Class_Conception_Auto
    '1) créer le sommaire
    '1) créer le compteur
    '1) créer le général
    '1) créer le général sans le départ général 

    '2) créer les départs
    '2) créer les arrives compteurs 
    '2) créer les arrivée général

    '3) créer le relayage
    ''Cet éxutuable va créer tout les folio automatiquement donc le temps de garder le status du folio actif je dois le sauvegarder 
    Dim int_ligne_en_cours_grise As Integer = 0
    ''' <summary>
    ''' Together with int_ligne_en_cours_grise (the grid index of the current folio's grey row),
    ''' this offset names the host-grid row every helper writes: grey + offset. The folio helpers
    ''' reset it to 0. Callers then advance it by the lines each element uses: one per departure or
    ''' meter, two per relay block, and one more per matching BAES, which
    ''' Inserer_Depart_DATAGRGIVIEW_DEPART adds itself.
    ''' </summary>
    Dim Int_decallage_ligne_en_cours As Integer = 0
    ''' <summary>
    ''' Folio capacity in grid lines. Departure and meter steps turn the page once the offset
    ''' reaches 9. Relay steps test offset + 1 against it, because each relay takes two lines.
    ''' </summary>
    Dim Int_nombre_de_ligne_par_folio As Integer = 9
    ''' <summary>
    ''' Handle of the folio whose grey row is current. Every board helper builds its
    ''' Form_JDB_Schema_Elec for this handle, and the continuity pass rereads it. It must be
    ''' refreshed after each folio creation, which both folio helpers do through their grey-row
    ''' scan.
    ''' </summary>
    Dim Str_HANDLE_folio_en_cours As String
    ''' <summary>
    ''' Neutral regime captured by Importer. It is only tested with String.Contains, which is
    ''' ordinal and case-sensitive whatever Option Compare says.
    ''' </summary>
    Private Str_regime_neutre As String
    '
    Dim Str_équilibrage_phase_amont As String = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont_phase_3.Text
    ''' <summary>
    ''' These three fields each hold the last phase text handed out by their rotation function. All
    ''' three start on the third-phase value, so the first call of each rotation returns the
    ''' first-phase text.
    ''' </summary>
    Dim Str_équilibrage_phase_aval As String = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu_Phase_3.Text
    Dim Str_équilibrage_phase_disjoncteur_general As String = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE3.Text
    '
    Private My_Form_Automatique As Form_AUTO
    '
    Public Sub Importer(My_Form_Automatique_import As Form_AUTO)
        ' Must be called before Creation_Schema_AUTOMATIQUEMENT. Nearly every step reads
        ' My_Form_Automatique, and while it is Nothing the first access throws
        ' NullReferenceException.
        My_Form_Automatique = My_Form_Automatique_import
        ' Read once here, so later edits to the combo box do not reach the Contains("TN") tests.
        ' Inserer_JDB_ARRIVEE and step 12 read the combo box directly instead.
        Str_regime_neutre = My_Form_Automatique.ComboBox_regime_neutre.Text
    End Sub
    '
    Public Function Indiquer_NON_JDB_AVAL_equilibrage() As String
        ' Advances the breaker-side rotation one step and returns the new value: PHASE3 →
        ' Aval_protection_et_renvoi → PHASE2 → PHASE3. From the initial PHASE3, three calls yield
        ' et_renvoi, PHASE2, PHASE3. Tests run in order and the first match wins, so two boxes
        ' holding the same text shorten the cycle. A stored value matching no box is returned
        ' unchanged. Only Inserer_DISJ_GENERAL calls it, for Mono or Uni+Neutre protections under
        ' a Tétra supply.
        If Str_équilibrage_phase_disjoncteur_general = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_et_renvoi.Text Then
            Str_équilibrage_phase_disjoncteur_general = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE2.Text
        Else
            If Str_équilibrage_phase_disjoncteur_general = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE2.Text Then
                Str_équilibrage_phase_disjoncteur_general = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE3.Text
            Else
                If Str_équilibrage_phase_disjoncteur_general = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE3.Text Then
                    Str_équilibrage_phase_disjoncteur_general = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_et_renvoi.Text
                End If
            End If
        End If
        Return Str_équilibrage_phase_disjoncteur_general
    End Function
    '
    Public Function Indiquer_texte_raccordement_AVAL_equilibrage() As String
        ' Downstream rotation: Milieu_Phase_3 → Rac_Milieu → Milieu_Phase_2 → Milieu_Phase_3, with
        ' the same first-match and no-match rules as the breaker rotation. It is used for Tétra
        ' departures under a board with its own breaker when the unifilar option is off. State is
        ' shared by all boards of the run.
        If Str_équilibrage_phase_aval = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu.Text Then
            Str_équilibrage_phase_aval = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu_Phase_2.Text
        Else
            If Str_équilibrage_phase_aval = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu_Phase_2.Text Then
                Str_équilibrage_phase_aval = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu_Phase_3.Text
            Else
                If Str_équilibrage_phase_aval = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu_Phase_3.Text Then
                    Str_équilibrage_phase_aval = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu.Text
                End If
            End If
        End If
        Return Str_équilibrage_phase_aval
    End Function
    '
    Public Function Indiquer_texte_raccordement_AMONT_equilibrage() As String
        ' Upstream rotation: phase_3 → Rac_amont → Phase_2 → phase_3. For example, three Tétra
        ' departures on a plain board receive Rac_amont, Phase_2 and phase_3 texts, and a fourth
        ' gets Rac_amont again. Because the field is never reset, the next board continues the
        ' sequence instead of starting over.
        If Str_équilibrage_phase_amont = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text Then
            Str_équilibrage_phase_amont = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont_Phase_2.Text
        Else
            If Str_équilibrage_phase_amont = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont_Phase_2.Text Then
                Str_équilibrage_phase_amont = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont_phase_3.Text
            Else
                If Str_équilibrage_phase_amont = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont_phase_3.Text Then
                    Str_équilibrage_phase_amont = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text
                End If
            End If
        End If
        Return Str_équilibrage_phase_amont
    End Function
    ''' <summary>
    ''' INSERER FOLIO et MAJ Handle_folio_en_cours_et_ligne_en_cours
    ''' </summary>
    ''' <param name="Str_nom_folio"></param>
    ''' <remarks></remarks>
    Private Sub INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours(ByVal Str_nom_folio As String, Optional Bool_sans_depart As Boolean = False)
        'Insertion de folio et mise à jour du nom du dernier folio
        If Bool_sans_depart = False Then
            'Création d'un folio et Indiquage du nom du folio
            Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Folios, 1)
        Else
            'Création d'un folio et Indiquage du nom du folio
            Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Folio_sans_depart, 1)
        End If
        'MAJ Handle_folio_en_cours_et_ligne_en_cours
        For i As Integer = 0 To Form_Schema_Elec.DataGridView_Départs.Rows.Count - 1
            ' After the folio is created (as Folio_sans_depart when Bool_sans_depart is set, for
            ' the cable-book title), every grid row is scanned. The last row whose HANDLE_DEPART
            ' cell is grey becomes the new base: its handle is the folio handle and the offset
            ' returns to 0. The loop does not stop at the first grey row, so the new folio must be
            ' the lowest grey row. If none is grey, the previous values remain.
            If Form_Schema_Elec.DataGridView_Départs("HANDLE_DEPART", i).Style.BackColor = Color.Gray Then
                Str_HANDLE_folio_en_cours = Form_Schema_Elec.DataGridView_Départs("HANDLE_DEPART", i).Value
                int_ligne_en_cours_grise = i
                Int_decallage_ligne_en_cours = 0
            End If
        Next
        'DB remplir propriétés info Affaire
        Using Class_Outils_Schema = New Class_Outils_Schema()
            ' The folio name is stored against the handle just found. The tree view is then
            ' rebuilt from the database so it shows the new name. Each helper instance is disposed
            ' by its Using block.
            Class_Outils_Schema.Mise_a_jour_informations_nom_du_folio(Form_Schema_Elec.db, Str_nom_folio, Str_HANDLE_folio_en_cours)
        End Using
        'TREEVIEW remplir propriétés info Affaire
        Using My_Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Liste_Folios_Dans_TreeView(Form_Schema_Elec.db, Form_Schema_Elec.TreeView_Folio)
        End Using
        '
        If Str_nom_folio = "RELAYAGE" Then
            'Ajouter base de relayage 
            Dim Point_Insertion_schema_elec_RELAYAGE As New Point3d(0, 0, 0)
            Using Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema()
                ' Only a RELAYAGE folio gets the REL_ALIM block. The point starts at the origin
                ' and is passed to Position_Schema_Elec_Bloc with the folio handle before the
                ' insertion uses it, so the block lands at the folio's own position.
                Class_Insertion_Modification_Schema.Position_Schema_Elec_Bloc(Form_Schema_Elec.db, Str_HANDLE_folio_en_cours, Point_Insertion_schema_elec_RELAYAGE)
                Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(Form_Schema_Elec.db, "REL_ALIM", Point_Insertion_schema_elec_RELAYAGE, "", "")
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Indiquer nom dernier folio
    ''' </summary>
    ''' <param name="Str_nom"></param>
    Private Sub Indiquer_nom_dernier_folio(ByVal Str_nom As String)
        'MAJ Handle_folio_en_cours_et_ligne_en_cours
        For i As Integer = 0 To Form_Schema_Elec.DataGridView_Départs.Rows.Count - 1
            ' Same grey-row scan and naming as the folio helper, but creates nothing. It is used
            ' after the caller has already created the element itself (the summary and each
            ' cable-book page), so only the cursor reset and the naming happen.
            If Form_Schema_Elec.DataGridView_Départs("HANDLE_DEPART", i).Style.BackColor = Color.Gray Then
                Str_HANDLE_folio_en_cours = Form_Schema_Elec.DataGridView_Départs("HANDLE_DEPART", i).Value
                int_ligne_en_cours_grise = i
                Int_decallage_ligne_en_cours = 0
            End If
        Next
        'DB remplir propriétés info Affaire
        Using Class_Outils_Schema = New Class_Outils_Schema()
            Class_Outils_Schema.Mise_a_jour_informations_nom_du_folio(Form_Schema_Elec.db, Str_nom, Str_HANDLE_folio_en_cours)
        End Using
        'TREEVIEW remplir propriétés info Affaire
        Using My_Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Liste_Folios_Dans_TreeView(Form_Schema_Elec.db, Form_Schema_Elec.TreeView_Folio)
        End Using
    End Sub
    Private Function Couleur_dans_lordre_compteur(Int_position_du_compteur As Integer) As String
        ' Maps a meter's position 1 to 10 to a fixed colour-index string. Any other position,
        ' including 0, negatives and 11 or more, keeps "256". For example, the third meter gets
        ' "3" and the eleventh gets "256". The caller applies CInt to the result, so every string
        ' returned here must stay numeric.
        Dim Str_couleur As String = "256"
        If Int_position_du_compteur = 1 Then
            Str_couleur = "1"
        Else
            If Int_position_du_compteur = 2 Then
                Str_couleur = "5"
            Else
                If Int_position_du_compteur = 3 Then
                    Str_couleur = "3"
                Else
                    If Int_position_du_compteur = 4 Then
                        Str_couleur = "4"
                    Else
                        If Int_position_du_compteur = 5 Then
                            Str_couleur = "6"
                        Else
                            If Int_position_du_compteur = 6 Then
                                Str_couleur = "2"
                            Else
                                If Int_position_du_compteur = 7 Then
                                    Str_couleur = "34"
                                Else
                                    If Int_position_du_compteur = 8 Then
                                        Str_couleur = "146"
                                    Else
                                        If Int_position_du_compteur = 9 Then
                                            Str_couleur = "55"
                                        Else
                                            If Int_position_du_compteur = 10 Then
                                                Str_couleur = "30"
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return Str_couleur
    End Function
    ''' <summary>
    ''' Création schema
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Creation_Schema_AUTOMATIQUEMENT()
        ' Records that an AMONT GENERAL folio with its board is already open. Step 6 then opens
        ' one only when the Auxiliaire 1 branch has not.
        Dim Bool_JDB_général_existe As Boolean = False
        '1) Effacer tout les folios
        Using Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema()
            ' The drawing is emptied first and the tree view rebuilt at once so it no longer lists
            ' deleted folios. Every run therefore starts from a blank drawing, whatever it held
            ' before.
            Class_Insertion_Modification_Schema.Effacer_all_espace_object_DB(Form_Schema_Elec.db)
        End Using
        Using Class_Outils_Schema = New Class_Outils_Schema()
            Class_Outils_Schema.Liste_Folios_Dans_TreeView(Form_Schema_Elec.db, Form_Schema_Elec.TreeView_Folio)
        End Using

        '2) Création du PDG
        Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.PDG, 1)
        '3) Création du sommaire
        Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Sommaire_0, 1)
        '31) Indiquer nom sommaire
        Indiquer_nom_dernier_folio("Sommaire")
        '4) Remplir page de garde
        Form_Schema_Elec.TextBox_nom_societe.Text = My_Form_Automatique.TextBox_nom_societe.Text
        Form_Schema_Elec.TextBox_Adresse.Text = My_Form_Automatique.TextBox_Adresse.Text
        Form_Schema_Elec.TextBox_Code_postal_et_ville.Text = My_Form_Automatique.TextBox_Code_postal_et_ville.Text
        Form_Schema_Elec.TextBox_Contact.Text = My_Form_Automatique.TextBox_Contact.Text

        '5) Arrivée
        'Déterminer si il y a une arrivée au tableau
        If My_Form_Automatique.CheckBox_Auxiliaire_1.Checked = True Then
            '5a) Amont général
            INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("AMONT GENERAL")
            ' After the upstream board is drawn, the offset is set to 2, so Auxiliaire 1 lands two
            ' rows below the grey row.
            Inserer_JDB_Amont_GENERAL()
            Bool_JDB_général_existe = True
            Int_decallage_ligne_en_cours = 2
            '5b) INSERER DEPART COMPTEUR ou PLV ou auxiliare est là
            Inserer_Depart_INFO("Auxiliaire#1", "Mono", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text, "10A", "30mA", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont_Phase_2.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_protection_Aucun.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Renvois.Text)
        End If
        ' This does not open a folio of its own. It writes at offset 3 of the AMONT GENERAL folio
        ' opened for Auxiliaire 1, so it is drawn only with Auxiliaire 1, as the wizard offers it.
        If My_Form_Automatique.CheckBox_Aux_2.Checked = True And My_Form_Automatique.CheckBox_Auxiliaire_1.Checked = True Then
            Int_decallage_ligne_en_cours = 3
            ' The auxiliaries use fixed phase texts (Phase_2 for the first, phase_3 for the
            ' second) rather than the rotation functions, so the upstream rotation is not advanced
            ' by them.
            Inserer_Depart_INFO("Auxiliaire#2", "Mono", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text, "10A", "30mA", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont_phase_3.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_protection_Aucun.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Renvois.Text)
        End If
        '
        '6) Insérer tout les départs (modif sur l'interface graphique)
        Int_decallage_ligne_en_cours += 1
        ' The preceding +1 moves past the last auxiliary row. With both auxiliaries, offset 3
        ' becomes 4; with none, it is 0 from naming the summary and becomes 1. Every grid row, the
        ' last included, is scanned, and only rows whose board column equals AMONT GENERAL are
        ' handled here.
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 1
            If My_Form_Automatique.DataGridView_Départs(My_Form_Automatique.Column_JDB_du_depart.Index, i).Value = "AMONT GENERAL" Then
                '
                If Bool_JDB_général_existe = False Then
                    ' The first upstream departure opens the folio when no auxiliary did, and is
                    ' placed at offset 2 below the board.
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("AMONT GENERAL")
                    Inserer_JDB_Amont_GENERAL()
                    Bool_JDB_général_existe = True
                    Int_decallage_ligne_en_cours = 2
                End If
                '
                If Verifier_si_place_pour_BAES(i) = False Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("AMONT GENERAL")
                    Inserer_JDB_Amont_GENERAL()
                    Int_decallage_ligne_en_cours += 1
                End If
                ' Upstream departures always pass Bool_Amont True with the general switch type.
                ' Under a Tétra supply each one therefore advances the upstream phase rotation.
                Inserer_Depart_DATAGRGIVIEW_DEPART(i, True, My_Form_Automatique.ComboBox_inter_type.Text)
                ' Tested after writing because the helper may have moved the offset further for
                ' BAES rows. Once it reaches 9, the next folio opens now, and the +1 below starts
                ' the next departure at offset 1 on it.
                If Int_decallage_ligne_en_cours >= Int_nombre_de_ligne_par_folio Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("AMONT GENERAL")
                    Inserer_JDB_Amont_GENERAL()
                End If
                Int_decallage_ligne_en_cours += 1
            End If
        Next


        '7) Création de folio et insertion JDB arrivée 
        INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("Arrivée armoire")
        ' The board helper fills both rows of the arrival folio's board, and the description goes
        ' on grey + 1 regardless of the offset. The offset then goes from 0 to 3, so the first
        ' instrumentation row sits three rows below the grey row.
        Inserer_JDB_ARRIVEE()
        Insérer_description_dans_depart("Interrupteur#Géneral")
        Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2+1


        '7) Insérer arrivée et installation
        'Determiner si l'installation
        If My_Form_Automatique.CheckBox_centrale_de_mesure.Checked = True Then
            ' Contains matches "TNC" or "TNS" but not lowercase text. TN regimes get an empty
            ' differential and the others "30mA". Each checked option writes one row at the
            ' current offset and then advances by one.
            If Str_regime_neutre.Contains("TN") = True Then
                Inserer_Depart_INFO("Centrale de#Mesure", My_Form_Automatique.ComboBox_inter_type.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text, "10A", "", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Centrale_mesure.Text, "")
            Else
                Inserer_Depart_INFO("Centrale de#Mesure", My_Form_Automatique.ComboBox_inter_type.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text, "10A", "30mA", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Centrale_mesure.Text, "")
            End If
            Int_decallage_ligne_en_cours += 1
        End If
        'Determiner si le voyant
        If My_Form_Automatique.CheckBox_Voyant.Checked = True Then
            If Str_regime_neutre.Contains("TN") = True Then
                Inserer_Depart_INFO("Voyant#Présence#Tension", My_Form_Automatique.ComboBox_inter_type.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text, "10A", "", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Voyant.Text, "")
            Else
                Inserer_Depart_INFO("Voyant#Présence#Tension", My_Form_Automatique.ComboBox_inter_type.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text, "10A", "30mA", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Voyant.Text, "")
            End If
            Int_decallage_ligne_en_cours += 1
        End If
        'Determiner si il y a un parafoudre
        If My_Form_Automatique.CheckBox_Parafoudre.Checked = True Then
            If Str_regime_neutre.Contains("TN") = True Then
                ' The surge arrester uses the "no protection" text with empty rating and
                ' differential in both regimes; only its description depends on the regime.
                Inserer_Depart_INFO("Parafoudre#Auto#protégé", My_Form_Automatique.ComboBox_inter_type.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Aucune.Text, "", "", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Parafoudre.Text, "")
            Else
                Inserer_Depart_INFO("Parafoudre#v", My_Form_Automatique.ComboBox_inter_type.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Aucune.Text, "", "", Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Parafoudre.Text, "")
            End If
            Int_decallage_ligne_en_cours += 1
        End If

        '8) Insérer JDB compteur
        If Int_nombre_de_ligne_par_folio - Int_decallage_ligne_en_cours < My_Form_Automatique.Column_compteurs.Items.Count - 1 Then
            INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("Les compteurs")
            Inserer_JDB_GENERAL("JDB GENERAL")
            Int_decallage_ligne_en_cours += 1
        End If
        '
        For i As Integer = 0 To My_Form_Automatique.ListBox_compteurs.Items.Count - 1
            ' Meters are taken in list order, and that order sets each meter's colour through i +
            ' 1. The list item is converted to String implicitly.
            Dim Str_compteur_nom As String = My_Form_Automatique.ListBox_compteurs.Items.Item(i)
            'Insertion amont compteur
            Inserer_Compteur(Str_compteur_nom, My_Form_Automatique.ComboBox_inter_type.Text, Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text)
            'Insérer le compteur et renvoi 
            Dim Str_HANDLE_depart_en_cours_compteur As String = Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value
            Dim Str_HANDLE_depart_en_cours_renvoi As String = Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value
            'modifier couleur compteur
            Dim Str_couleur_compteur As String = Couleur_dans_lordre_compteur(i + 1)
            '
            Form_Schema_Elec.Compteur_modifie_couleur(Form_Schema_Elec.db, Str_HANDLE_depart_en_cours_compteur, CInt(Str_couleur_compteur))
            Form_Schema_Elec.Compteur_modifie_couleur(Form_Schema_Elec.db, Str_HANDLE_depart_en_cours_renvoi, CInt(Str_couleur_compteur))
            If Int_decallage_ligne_en_cours < Int_nombre_de_ligne_par_folio Then
            Else
                ' No continuation folio is opened after the last meter, so the boards that
                ' follow decide where they start.
                If Not i = (My_Form_Automatique.ListBox_compteurs.Items.Count - 1) Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("Les compteurs")
                    Inserer_JDB_GENERAL("JDB GENERAL")
                End If
            End If
            ' One line per meter, whether or not a folio was opened. After a page turn the reset 0
            ' becomes 1.
            Int_decallage_ligne_en_cours += 1
        Next
        '
        '8) Insérer JDB protectation JDB
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Protection.Rows.Count - 2
            ' Each protection row is one board, and the grid's last row is left out by the - 2
            ' bound. Empty cells come through as Nothing, which the = tests below treat as equal
            ' to "" and to vbNullString.
            Dim Str_DataGridView_Protection_nom_JDB As String = My_Form_Automatique.DataGridView_Protection("Column_Nom_JDB", i).Value
            Dim Str_DataGridView_Protection_compteur As String = My_Form_Automatique.DataGridView_Protection("Column_compteurs", i).Value
            Dim Str_DataGridView_Protection_protection As String = My_Form_Automatique.DataGridView_Protection("Column_type_protection", i).Value
            ' AMONT GENERAL and relay-folio boards are skipped here; their departures are placed
            ' in step 6 and step 10.1.
            If Str_DataGridView_Protection_nom_JDB = "AMONT GENERAL" Then
            Else
                If Str_DataGridView_Protection_nom_JDB = "(FOLIOS RELAYAGE)" Then
                Else
                    '8) Insertion du JDB
                    '8a) Déterminer si il à un compteur
                    Dim Str_nom_compteur_disjoncteur_general As String = ""
                    ' -1 means no colour. With a meter named, the label becomes "JDB GENERAL -
                    ' COMPTEUR : name". The colour index is the position of the last equal list
                    ' entry, since the search does not exit. For example, meter "B" at list index
                    ' 1 gives index 1.
                    Dim Int_valeur_couleur_valeur As Integer = -1
                    If Str_DataGridView_Protection_compteur = "" Then
                        Str_nom_compteur_disjoncteur_general = "JDB GENERAL"
                    Else
                        Str_nom_compteur_disjoncteur_general = "JDB GENERAL - COMPTEUR : " & Str_DataGridView_Protection_compteur
                        For e As Integer = 0 To My_Form_Automatique.ListBox_compteurs.Items.Count - 1
                            If Str_DataGridView_Protection_compteur = My_Form_Automatique.ListBox_compteurs.Items.Item(e) Then
                                Int_valeur_couleur_valeur = e
                            End If
                        Next
                    End If
                    '8b) GENERAL
                    '8c) JDB
                    '8d) JDB avec compteur
                    ''''1) creation folio - JDB Malin 
                    '8e) Insérer disjoncteur en valeur 
                    If Str_DataGridView_Protection_nom_JDB = "JDB GENERAL" Then
                        ' JDB GENERAL gets its own folio only when
                        ' Verifier_si_il_y_a_des_departs_en_aval_de_la_proetection returns True,
                        ' that is, when some departure names it and offset + 1 has reached 9.
                        ' Otherwise its departures continue on the current folio one line lower.
                        ' Inside this branch the name is always JDB GENERAL, so the plain board
                        ' helper is the one reached.
                        If Verifier_si_il_y_a_des_departs_en_aval_de_la_proetection(Str_DataGridView_Protection_nom_JDB) = True Then
                            INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours(Str_DataGridView_Protection_nom_JDB)
                            Int_decallage_ligne_en_cours += 1
                            If Str_DataGridView_Protection_nom_JDB = "JDB GENERAL" Then
                                Inserer_JDB_GENERAL("JDB GENERAL")
                            Else
                                If Str_DataGridView_Protection_nom_JDB.Contains("COMPTEUR") And Str_DataGridView_Protection_protection = vbNullString Then
                                    Inserer_JDB_GENERAL(Str_DataGridView_Protection_nom_JDB)
                                Else
                                    Inserer_DISJ_GENERAL(Str_nom_compteur_disjoncteur_general, i, False, My_Form_Automatique.ComboBox_inter_type.Text, Int_valeur_couleur_valeur)
                                End If
                            End If
                        Else
                            Int_decallage_ligne_en_cours += 1
                        End If
                    Else
                        '8f) Insérer les départs 
                        Dim Int_Nbr_depart_protection_JDB As Integer = My_Form_Automatique.DataGridView_Protection("Column_Nbr_depart", i).Value
                        Dim Bool_continu_de_creer_folio As Boolean = True
                        '8g) dois pas avoir Pour 0 départ si il y a autre JDB sous comepteur
                        If Str_DataGridView_Protection_nom_JDB.Contains("JDB SOUS COMPTEUR") = True Then
                            If Int_Nbr_depart_protection_JDB = 0 Then
                                Dim Str_nom_compteur_du_JDB_SOUS_COMPTEUR As String = My_Form_Automatique.DataGridView_Protection("Column_compteurs", i).Value
                                Dim Bool_existe_un_JDB_avec_meme_compteur As Boolean = False
                                For e As Integer = 0 To My_Form_Automatique.DataGridView_Protection.Rows.Count - 1
                                    If My_Form_Automatique.DataGridView_Protection("Column_compteurs", e).Value = Str_nom_compteur_du_JDB_SOUS_COMPTEUR Then
                                        If e <> i Then
                                            Bool_existe_un_JDB_avec_meme_compteur = True
                                        End If
                                    End If
                                Next
                                If Bool_existe_un_JDB_avec_meme_compteur = True Then
                                    Bool_continu_de_creer_folio = False
                                End If
                            End If
                        End If
                        '8h) continuer 
                        If Bool_continu_de_creer_folio = True Then
                            '8i)  creation folio - JDB Malin 
                            INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours(Str_DataGridView_Protection_nom_JDB)
                            ' A board whose name contains COMPTEUR and that has no protection type
                            ' is drawn as a plain through board. Every other board gets its own
                            ' breaker from protection row i. It then takes two lines with a
                            ' protection type and one without, and Inserer_DISJ_GENERAL adds one
                            ' more for a contactor.
                            If Str_DataGridView_Protection_nom_JDB.Contains("COMPTEUR") And Str_DataGridView_Protection_protection = vbNullString Then
                                Inserer_JDB_GENERAL(Str_DataGridView_Protection_nom_JDB)
                            Else
                                Inserer_DISJ_GENERAL(Str_nom_compteur_disjoncteur_general, i, False, My_Form_Automatique.ComboBox_inter_type.Text, Int_valeur_couleur_valeur)
                            End If
                            '8j) Insérer disjoncteur en valeur 
                            If My_Form_Automatique.DataGridView_Protection("Column_type_protection", i).Value <> "" Then
                                Int_decallage_ligne_en_cours += 2
                            Else
                                Int_decallage_ligne_en_cours += 1
                            End If
                        End If
                    End If
                    '9) Insérer tout les départs du JDB détérminé
                    For h = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 1
                        ' Departures are matched to this board by name (case-insensitive) and
                        ' handled in grid order. Each gets a BAES room check, the insertion, and a
                        ' page-turn check.
                        If My_Form_Automatique.DataGridView_Départs(My_Form_Automatique.Column_JDB_du_depart.Index, h).Value = Str_DataGridView_Protection_nom_JDB Then
                            ''''2) Valider si page est sufisamment vide pour laisser de la place au BAES
                            If Verifier_si_place_pour_BAES(h) = False Then
                                ' On a BAES-driven continuation folio, plain boards redraw
                                ' themselves. Protected boards call Inserer_DISJ_GENERAL with
                                ' continuity True, which draws the through board with renvoi
                                ' instead of repeating the breaker. The departure then starts at
                                ' offset 2.
                                INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours(Str_DataGridView_Protection_nom_JDB)
                                If Str_DataGridView_Protection_nom_JDB = "JDB GENERAL" Then
                                    Inserer_JDB_GENERAL("JDB GENERAL")
                                Else
                                    If Str_DataGridView_Protection_nom_JDB.Contains("COMPTEUR") And Str_DataGridView_Protection_protection = vbNullString Then
                                        Inserer_JDB_GENERAL(Str_DataGridView_Protection_nom_JDB)
                                    Else
                                        Inserer_DISJ_GENERAL(Str_nom_compteur_disjoncteur_general, i, True, My_Form_Automatique.ComboBox_inter_type.Text, Int_valeur_couleur_valeur)
                                    End If
                                End If
                                Int_decallage_ligne_en_cours += 2
                            End If
                            ''''3) Insérer le depart 
                            If Str_DataGridView_Protection_nom_JDB = "JDB GENERAL" Then
                                ' Under a plain board (or a meter without protection), the
                                ' departure takes Bool_Amont True and the general switch type.
                                ' Under a protected board it takes Bool_Amont False with the
                                ' protection type, so only a "Tétra" protection advances the
                                ' downstream rotation.
                                Inserer_Depart_DATAGRGIVIEW_DEPART(h, True, My_Form_Automatique.ComboBox_inter_type.Text)
                            Else
                                If Str_DataGridView_Protection_nom_JDB.Contains("COMPTEUR") And Str_DataGridView_Protection_protection = vbNullString Then
                                    Inserer_Depart_DATAGRGIVIEW_DEPART(h, True, My_Form_Automatique.ComboBox_inter_type.Text)
                                Else
                                    Inserer_Depart_DATAGRGIVIEW_DEPART(h, False, Str_DataGridView_Protection_protection)
                                End If
                            End If
                            ''''4) Valider si page est sufisamment vide pour continuer à raciner 
                            If verifie_si_dernier_depart(h, Str_DataGridView_Protection_nom_JDB) = False Then
                                ' The page turns only for a departure that is not the board's
                                ' last, so no empty continuation folio follows the final one. The
                                ' +1 here and the +1 below put the next departure at offset 2 on
                                ' the new folio.
                                If Int_decallage_ligne_en_cours < Int_nombre_de_ligne_par_folio Then
                                Else
                                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours(Str_DataGridView_Protection_nom_JDB)
                                    If Str_DataGridView_Protection_nom_JDB = "JDB GENERAL" Then
                                        Inserer_JDB_GENERAL("JDB GENERAL")
                                    Else
                                        If Str_DataGridView_Protection_nom_JDB.Contains("COMPTEUR") And Str_DataGridView_Protection_protection = vbNullString Then
                                            Inserer_JDB_GENERAL(Str_DataGridView_Protection_nom_JDB)
                                        Else
                                            Inserer_DISJ_GENERAL(Str_nom_compteur_disjoncteur_general, i, True, My_Form_Automatique.ComboBox_inter_type.Text, Int_valeur_couleur_valeur)
                                        End If
                                    End If
                                    Int_decallage_ligne_en_cours += 1
                                End If
                            End If
                            Int_decallage_ligne_en_cours += 1
                        End If
                    Next
                    ''''MODIFIER LA CONTINUITE DU JDB -Ne plus avoir de renvoi sur le folio en cours 
                    Modifier_la_continuite_du_JDB_Ne_plus_avoir_de_renvoi_sur_le_folio_en_cours()
                End If
            End If
        Next
        '10.6) Insérer les départs "folio" RELAYGAGE
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 1
            ' Only the first relay-folio departure opens the RELAYAGE folio (Exit For), and the
            ' folio helper places its REL_ALIM block. Later departures reuse it, starting at
            ' offset 1.
            If My_Form_Automatique.DataGridView_Départs(My_Form_Automatique.Column_JDB_du_depart.Index, i).Value = "(FOLIOS RELAYAGE)" Then
                INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                Int_decallage_ligne_en_cours += 1
                Exit For
            End If
        Next
        '10.1) Insérer les départs 
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 1
            If My_Form_Automatique.DataGridView_Départs(My_Form_Automatique.Column_JDB_du_depart.Index, i).Value = "(FOLIOS RELAYAGE)" Then
                ' Relay departures are always inserted as "Mono" with Bool_Amont True, so they
                ' take the Rac_amont text and never rotate. Each uses two lines, and a new folio
                ' opens once offset + 1 reaches 9, leaving the next departure at offset 2.
                If Verifier_si_place_pour_BAES(i) = False Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                    Int_decallage_ligne_en_cours += 1
                End If
                Inserer_Depart_DATAGRGIVIEW_DEPART(i, True, "Mono")

                If Int_decallage_ligne_en_cours + 1 < Int_nombre_de_ligne_par_folio Then
                Else
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                End If
                ''''
                Int_decallage_ligne_en_cours += 2
            End If
        Next


        '10) Insérer relayage
        '10a) Insérer arrêt d'urgence
        Dim Bool_relayage_existe_dèja As Boolean = False
        ' This flag is local and starts False even when step 10.6 opened a RELAYAGE folio. The
        ' first relay below therefore opens a RELAYAGE folio of its own, and later ones reuse the
        ' current page.
        If My_Form_Automatique.CheckBox_AU.Checked = True Then
            If Bool_relayage_existe_dèja = False Then
                INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                Int_decallage_ligne_en_cours += 1
                Bool_relayage_existe_dèja = True
            End If
            ' The emergency-stop and BAES remote blocks take two lines each and are placed without
            ' a capacity check. The loops below do check capacity after each block.
            Inserer_Relayage("REL_MX_AVEC_VOYANT", "Arrêt d'urgence#Géneral", "MX-GEN")
            Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2
        End If
        If My_Form_Automatique.CheckBox_telecommande_BAES.Checked = True Then
            If Bool_relayage_existe_dèja = False Then
                INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                Int_decallage_ligne_en_cours += 1
                Bool_relayage_existe_dèja = True
            End If
            Inserer_Relayage("REL_BAES", "Télecommande#BAES", "")
            Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2
        End If
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Protection.Rows.Count - 2
            ' Protection rows whose accessory is "Bobine MX" each get an MX relay titled with the
            ' board name. The same - 2 bound as step 8 applies.
            If My_Form_Automatique.DataGridView_Protection("Column_Accessoire", i).Value = "Bobine MX" Then
                If Bool_relayage_existe_dèja = False Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                    Int_decallage_ligne_en_cours += 1
                    Bool_relayage_existe_dèja = True
                End If
                Inserer_Relayage("REL_MX_SANS_VOYANT", "Arrêt d'urgence " & My_Form_Automatique.DataGridView_Protection("Column_Nom_JDB", i).Value, "MX")
                If Int_decallage_ligne_en_cours + 1 < Int_nombre_de_ligne_par_folio Then
                Else
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                End If
                Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2
            End If
        Next
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Protection.Rows.Count - 2
            ' Boards flagged "Oui" in the contactor column get a KM relay block, two lines each,
            ' with the same page-turn rule.
            If My_Form_Automatique.DataGridView_Protection("Column_Contacteur", i).Value = "Oui" Then
                If Bool_relayage_existe_dèja = False Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                    Int_decallage_ligne_en_cours += 1
                    Bool_relayage_existe_dèja = True
                End If
                Inserer_Relayage("REL_CONTACTEUR", "Contacteur " & My_Form_Automatique.DataGridView_Protection("Column_Nom_JDB", i).Value, "KM")
                If Int_decallage_ligne_en_cours + 1 < Int_nombre_de_ligne_par_folio Then
                Else
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                End If
                Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2
            End If
        Next
        ' Each departure row can add up to three relays: contactor, remote switch and MX coil,
        ' tested independently. This loop stops before the grid's last row, whereas steps 6 and
        ' 10.1 read every row.
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 2 'Départs
            If My_Form_Automatique.DataGridView_Départs("Column_Aval", i).Value = "Contacteur" Then
                If Bool_relayage_existe_dèja = False Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                    Int_decallage_ligne_en_cours += 1
                    Bool_relayage_existe_dèja = True
                End If
                Inserer_Relayage("REL_CONTACTEUR", "KM " & My_Form_Automatique.DataGridView_Départs("DESCRIPTION", i).Value, "KM")
                If Int_decallage_ligne_en_cours + 1 < Int_nombre_de_ligne_par_folio Then
                Else
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                End If
                Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2
            End If
            If My_Form_Automatique.DataGridView_Départs("Column_Aval", i).Value = "Télerupteur" Then
                If Bool_relayage_existe_dèja = False Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                    Int_decallage_ligne_en_cours += 1
                    Bool_relayage_existe_dèja = True
                End If
                Inserer_Relayage("REL_TELERUPTEUR", "TL " & My_Form_Automatique.DataGridView_Départs("DESCRIPTION", i).Value, "TL")
                If Int_decallage_ligne_en_cours + 1 < Int_nombre_de_ligne_par_folio Then
                Else
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                End If
                Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2
            End If
            If My_Form_Automatique.DataGridView_Départs("Column_ACCESSOIRE_PROTECTION", i).Value = "Bobine MX" Then
                If Bool_relayage_existe_dèja = False Then
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                    Int_decallage_ligne_en_cours += 1
                    Bool_relayage_existe_dèja = True
                End If
                Inserer_Relayage("REL_MX_SANS_VOYANT", "Arrêt d'urgence" & My_Form_Automatique.DataGridView_Départs("DESCRIPTION", i).Value, "MX")
                If Int_decallage_ligne_en_cours + 1 < Int_nombre_de_ligne_par_folio Then
                Else
                    INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("RELAYAGE")
                End If
                Int_decallage_ligne_en_cours = Int_decallage_ligne_en_cours + 2
            End If
        Next


        '11) Insérer arrive compteur
        '11a) compteurs existe -> mais dois je creer le carnet de cable ? 
        Dim int_nombre_de_ligne_carnet_cables As Integer = 0
        'Départs 
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 1
            ' An empty or Nothing cell compares equal to "", so only departures and BAES rows with
            ' a cable filled in are counted.
            If My_Form_Automatique.DataGridView_Départs(My_Form_Automatique.CABLE.Index, i).Value = "" Then
            Else
                int_nombre_de_ligne_carnet_cables = int_nombre_de_ligne_carnet_cables + 1
            End If
        Next
        'BAES
        For i As Integer = 0 To My_Form_Automatique.DataGridView_BAES.Rows.Count - 1
            If My_Form_Automatique.DataGridView_BAES(My_Form_Automatique.Column_BAES_Cable.Index, i).Value = "" Then
            Else
                int_nombre_de_ligne_carnet_cables = int_nombre_de_ligne_carnet_cables + 1
            End If
        Next


        ' When any cable exists, the cable book gets a title folio without departures, carrying
        ' the title block at its position, then one page per 30 cable rows.
        If int_nombre_de_ligne_carnet_cables > 0 Then
            INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours("Carnet de cables", True)

            '''''AJOUTER LE BLOC!!
            Dim Point_Insertion_schema_elec_carnet_de_cable As New Point3d(0, 0, 0)
            Using Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema()
                Class_Insertion_Modification_Schema.Position_Schema_Elec_Bloc(Form_Schema_Elec.db, Str_HANDLE_folio_en_cours, Point_Insertion_schema_elec_carnet_de_cable)
                Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(Form_Schema_Elec.db, "DRANERO_TITRE_CARNET_CABLES", Point_Insertion_schema_elec_carnet_de_cable, "", "")
            End Using

            ' The / operator gives a Double, so partial pages round up: 31 cables → Ceiling(1.03)
            ' = 2 pages, and 30 → 1. The count is above zero here, so at least one page is made.
            int_nombre_de_ligne_carnet_cables = CInt(Math.Ceiling(int_nombre_de_ligne_carnet_cables / 30))

            '''''Faire boucle jusqu'au nombre de ligne voulu
            For i As Integer = 0 To int_nombre_de_ligne_carnet_cables - 1
                '''''Créer un folio
                'Création d'un folio et Indiquage du nom du folio
                Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Carnet_cables, 1)
                '''''Indiquer le nom du folio
                Indiquer_nom_dernier_folio("Carnet de câbles")
            Next
        End If


        '12) Indiquer les paramétres de l'affaire
        Form_Schema_Elec.bool_modif_Datagridview = False
        ' The host grid is reloaded from the drawing so later steps see everything just written.
        ' bool_modif_Datagridview is false only for the duration of that reload.
        Using Class_Read_Save_Schema = New Class_Read_Save_Schema()
            Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_départ(Form_Schema_Elec.db, Form_Schema_Elec.DataGridView_Départs)
        End Using
        Form_Schema_Elec.bool_modif_Datagridview = True
        'Info affaire 1
        Form_Schema_Elec.TextBox_numero_affaire.Text = My_Form_Automatique.TextBox_numero_affaire.Text
        Form_Schema_Elec.TextBox_nom_client.Text = My_Form_Automatique.TextBox_nom_client.Text
        Form_Schema_Elec.TextBox_titre_affaire.Text = My_Form_Automatique.TextBox_titre_affaire.Text
        Form_Schema_Elec.TextBox_titre_plan.Text = My_Form_Automatique.TextBox_titre_plan.Text
        Form_Schema_Elec.TextBox_numero_plan.Text = My_Form_Automatique.TextBox_numero_plan.Text
        Form_Schema_Elec.Maj_info_affaire()
        'Info dessinateur 2
        Form_Schema_Elec.TextBox_Régime_de_neutre.Text = My_Form_Automatique.ComboBox_regime_neutre.Text
        Form_Schema_Elec.TextBox_IK1.Text = My_Form_Automatique.TextBox_IK1.Text
        Form_Schema_Elec.TextBox_IK2.Text = My_Form_Automatique.TextBox_IK2.Text
        Form_Schema_Elec.Mise_a_jour_icc()
        'Indice 3
        Form_Schema_Elec.DataGridView_Indice("Column_Description", 0).Value = "Création"
        ' Index row 0 records the creation, dated today in the current culture's short date
        ' format.
        Form_Schema_Elec.DataGridView_Indice("Column_Date", 0).Value = DateTime.Now.Date.ToShortDateString
        Form_Schema_Elec.DataGridView_Indice("Column_Dessiné", 0).Value = My_Form_Automatique.TextBox_Dessine_par.Text
        Form_Schema_Elec.DataGridView_Indice("Column_Verifié", 0).Value = My_Form_Automatique.TextBox_verifier_par.Text
        Form_Schema_Elec.DataGridView_Indice("Column_Approuvé", 0).Value = My_Form_Automatique.TextBox_approuvé_par.Text
        Form_Schema_Elec.Mise_a_jour_indice()
        'Présentation 4
        Form_Schema_Elec.mise_a_jour_presentation()
        '
        If My_Form_Automatique.CheckBox_repere_cable_egal_repere_disjoncteur.Checked = True Then
            ' When cable marks should equal breaker marks, each non-empty NOM_DEPART is copied
            ' into REPERE. Rows without a name keep their REPERE.
            For i As Integer = 0 To Form_Schema_Elec.DataGridView_Départs.Rows.Count - 1
                If Not Form_Schema_Elec.DataGridView_Départs("NOM_DEPART", i).Value = Nothing Then
                    If Not Form_Schema_Elec.DataGridView_Départs("NOM_DEPART", i).Value = "" Then
                        Form_Schema_Elec.DataGridView_Départs("REPERE", i).Value = Form_Schema_Elec.DataGridView_Départs("NOM_DEPART", i).Value
                    End If
                End If
            Next
        End If
        'Bornes ou disj 
        Form_Schema_Elec.CheckBox_bornes.Checked = True
        Form_Schema_Elec.CheckBox_Bornes_Type_2.Checked = True
        ' The breaker-marking switch is always the opposite of the cable-mark option.
        If My_Form_Automatique.CheckBox_repere_cable_egal_repere_disjoncteur.Checked = True Then
            Form_Schema_Elec.CheckBox_disj.Checked = False
        Else
            Form_Schema_Elec.CheckBox_disj.Checked = True
        End If
        'Ajout mise à jour débuts 
        Form_Schema_Elec.CheckBox_folio.Checked = True
        ' These switches are all set just before Reperer runs, and the drawing is saved
        ' immediately after it.
        Form_Schema_Elec.CheckBox_nombre_folio.Checked = True
        Form_Schema_Elec.CheckBox_MAJ_Sommaire.Checked = True
        Form_Schema_Elec.CheckBox_MAJ_Carnet_cables.Checked = True
        Form_Schema_Elec.CheckBox_last_indice_folio.Checked = True
        Form_Schema_Elec.CheckBox_tel.Checked = False
        Form_Schema_Elec.CheckBox_contacteur.Checked = False
        Form_Schema_Elec.CheckBox_reperer_bobine_mx.Checked = False
        '
        Form_Schema_Elec.Reperer()

        '13) Save
        Form_Schema_Elec.Save()

        '14) create file CANECO et EXPORT PDF 
        Dim Class_Outils_vb_verifier_si_le_fichier_est_ouvert_dans_AUTRE_LOGICIEL As New Class_Outils()


        ''CAS CANECO
        If My_Form_Automatique.CheckBox_creer_fichier_caneco.Checked = True Then
            '1) définir le nom du fichier de CANECO et le Path_EXCEL_FICHIER_VIDE
            Dim Str_path_file_excel_caneco As String = Form_Schema_Elec.OpenFileDialog_DWG.FileName
            ' The drawing's extension, in any case, becomes "- CANECO.xlsx".
            Str_path_file_excel_caneco = IO.Path.ChangeExtension(Str_path_file_excel_caneco, Nothing) & "- CANECO.xlsx"
            '2) vérifier que le fichier caneco existe pas en Excel
            If Class_Outils_vb_verifier_si_le_fichier_est_ouvert_dans_AUTRE_LOGICIEL.FileInUse(Str_path_file_excel_caneco) = False Then
                '2) Création fichier EXCEL
                Try
                    Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha()
                        'Copier le fichier excel dans le chemin "Str_path_file_excel_caneco"
                        Dim Class_Logiciel_DRANERO_Brasanix As New Class_Logiciel_DRANERO_Brasanix()
                        ' The blank template is copied over the target with overwrite, then filled
                        ' from the reloaded host grid. An exception in the copy or the fill is
                        ' shown, and the run continues with the next output. FileInUse is checked
                        ' first so a file open elsewhere is not overwritten.
                        My.Computer.FileSystem.CopyFile(Class_Logiciel_DRANERO_Brasanix.Path_EXCEL_FICHIER_VIDE, Str_path_file_excel_caneco, True)
                        'Ecrire le fichier caneco
                        Using Class_DRANERO_Excel = New Class_DRANERO_Excel()
                            Class_DRANERO_Excel.Schema_excel_note_de_calcul(Form_Schema_Elec.DataGridView_Départs, Str_path_file_excel_caneco, Form_Schema_Elec.OpenFileDialog_DWG.SafeFileName, Form_Schema_Elec.db)
                        End Using
                    End Using
                Catch ex As Exception
                    MsgBox(My.Resources.Erreur_lors_de_la_création_du_0 & vbNewLine & ex.Message, vbInformation, "DRANERO-BrasaNix - Erreur")
                End Try
            Else
                MsgBox(My.Resources.Fichier_en_cours_d_utilisation0, MsgBoxStyle.Information, "DRANERO-BrasaNix - Lecture seul")
            End If
        End If


        'cas Carnet de cable
        If My_Form_Automatique.CheckBox_creer_carnet_cable.Checked = True Then
            '1) créeer le nom du fichier Carnet de cable 
            Dim Str_path_file_excel_Carnet_cable As String = Form_Schema_Elec.OpenFileDialog_DWG.FileName
            ' Same suffix rule as the calculation sheet: the extension becomes "-CARNET DE CABLES.xlsx".
            Str_path_file_excel_Carnet_cable = IO.Path.ChangeExtension(Str_path_file_excel_Carnet_cable, Nothing) & "-CARNET DE CABLES.xlsx"
            '2) vérifier que le fichier carnet de câbles n'est pas en cours d'utilisation
            If Class_Outils_vb_verifier_si_le_fichier_est_ouvert_dans_AUTRE_LOGICIEL.FileInUse(Str_path_file_excel_Carnet_cable) = False Then
                '3) Copier le fichier dans le chemin "Path_SCHEMA_ELEC_Carnet_Cables_SAVE_DRANERO_EXCEL"
                Try
                    Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha()
                        Dim Class_Logiciel_DRANERO_Brasanix As New Class_Logiciel_DRANERO_Brasanix()
                        ' Same pattern as the calculation sheet, using the cable-book template and
                        ' filling from the host grid.
                        My.Computer.FileSystem.CopyFile(Class_Logiciel_DRANERO_Brasanix.Path_SCHEMA_ELEC_Carnet_Cables_SAVE_DRANERO_EXCEL, Str_path_file_excel_Carnet_cable, True)
                        'Appler fonction pour remplir le fichier Excel
                        Using Class_DRANERO_Excel = New Class_DRANERO_Excel()
                            Class_DRANERO_Excel.Schema_Carnet_cables_dans_excel(Form_Schema_Elec.DataGridView_Départs, Str_path_file_excel_Carnet_cable, Form_Schema_Elec.OpenFileDialog_DWG.SafeFileName)
                        End Using
                    End Using
                Catch ex As Exception
                    MsgBox(My.Resources.Erreur_lors_de_la_création_du_0 & vbNewLine & ex.Message, vbInformation, "DRANERO-BrasaNix - Erreur")
                End Try
            Else
                MsgBox(My.Resources.Fichier_en_cours_d_utilisation0, MsgBoxStyle.Information, "DRANERO-BrasaNix - Lecture seul")
            End If
        End If

        'cas Imprimer PDF
        If My_Form_Automatique.CheckBox_imprimer_elec.Checked = True Then
            '1) créeer le nom du fichier pdf
            Dim Str_save_pdf_folder As String = Form_Schema_Elec.OpenFileDialog_DWG.FileName
            ' ChangeExtension replaces the drawing's extension, for example plan.dwg → plan.pdf.
            Str_save_pdf_folder = IO.Path.ChangeExtension(Str_save_pdf_folder, ".pdf")
            '2) vérifier que le fichier pdf existe/en cours d'ouverture 
            If Class_Outils_vb_verifier_si_le_fichier_est_ouvert_dans_AUTRE_LOGICIEL.FileInUse(Str_save_pdf_folder) = False Then
                '3) Appeller la fonction de création du pdf (ou il faut créer tout les folio) "Export_All_Folios_PDF"
                Dim bool_resultat_creation_pdf As Boolean = False
                Using Class_PDF = New Class_PDF()
                    ' Exports every folio of the drawing, passing 210 and 297 and the presentation
                    ' list, then launches the file whatever the export returned.
                    bool_resultat_creation_pdf = Class_PDF.Export_All_Folios_PDF(Form_Schema_Elec.db, Str_save_pdf_folder, 210, 297, Form_Schema_Elec.ToolStripComboBox_Liste_presentation)
                End Using
                '4) Lancer le PDF
                ' Sans logiciel associé aux PDF, le fichier reste écrit et la suite du traitement se fait.
                Try
                    Process.Start(Str_save_pdf_folder)
                Catch ex As System.ComponentModel.Win32Exception
                End Try
            Else
                MsgBox("Fichier PDF en cours d'utilisation, nous ne pouvons pas écraser le fichier", vbInformation, "DRANERO-BrasaNix")
            End If
        End If

        'Ouvrir le fichier dwg
        If My_Form_Automatique.CheckBox_open_DWG.Checked = True Then
            ' The drawing is saved again, opened with its associated program, and then closed in
            ' this program while the program itself stays running.
            Form_Schema_Elec.Save()
            ' Sans logiciel associé aux fichiers DWG, le dessin est tout de même fermé ci-dessous.
            Try
                Process.Start(Form_Schema_Elec.OpenFileDialog_DWG.FileName)
            Catch ex As System.ComponentModel.Win32Exception
            End Try
            Form_Schema_Elec.Femerture_fichier_dwg_mais_pas_du_logiciel()
        End If

        ' Shown at the end of every path, including after an export error message.
        MsgBox("Taitement terminé", vbInformation, "DRANERO-BrasaNix")

    End Sub
    '
    Private Function Verifier_si_il_y_a_des_departs_en_aval_de_la_proetection(ByVal Str_PROTECTION_Nom_JDB As String) As Boolean
        ' Returns True only when at least one departure names this board and offset + 1 has
        ' reached 9. For example, at offset 7, 8 < 9 gives False; at offset 8 it gives True if any
        ' departure matches. The name match is case-insensitive.
        Dim Bool_resultat As Boolean = False
        'Dois renvoyer true si il y a un autre départ que celui de la protection
        Dim Int_premier_depart_aval As Integer = 0
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 1
            'Trouver si il y a un départ avec un JDB egal à str protection_Nom_JDB
            If My_Form_Automatique.DataGridView_Départs(My_Form_Automatique.Column_JDB_du_depart.Index, i).Value = Str_PROTECTION_Nom_JDB Then
                Bool_resultat = True
                Int_premier_depart_aval += 1
            End If
        Next
        'si page vide -> return false
        If Int_decallage_ligne_en_cours + 1 < Int_nombre_de_ligne_par_folio Then
            Bool_resultat = False
        End If
        Return Bool_resultat
    End Function
    ''''
    Private Function verifie_si_dernier_depart(ByVal Int_ligne_en_cours As Integer, ByVal Str_PROTECTION_Nom_JDB As String) As Boolean
        'Determiner l'avant dernier ligne avec JDB = Str_PROTECTION_Nom_JDB
        Dim Int_avant_dernier As Integer = -100
        ' Finds the highest grid row assigned to the board, since the scan keeps overwriting the
        ' index. The -100 start matches no row, so a board without departures gives False. For
        ' example, with rows 2, 5 and 7 assigned, only h = 7 returns True.
        For i As Integer = 0 To My_Form_Automatique.DataGridView_Départs.Rows.Count - 1
            If My_Form_Automatique.DataGridView_Départs(My_Form_Automatique.Column_JDB_du_depart.Index, i).Value = Str_PROTECTION_Nom_JDB Then
                Int_avant_dernier = i
            End If
        Next
        'Valider 
        If Int_avant_dernier = Int_ligne_en_cours Then
            Return True
        Else
            Return False
        End If
    End Function
    '
    Private Function Verifier_si_place_pour_BAES(i As Integer) As Boolean
        ' True unless three things hold: the departure has a non-empty name, some BAES row's ECL
        ' column equals that name, and the offset has reached 9. No name or no matching BAES
        ' always returns True. The offset is tested once, before the helper adds the BAES rows.
        Dim Bool_resultat As Boolean = True
        If Not My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value = Nothing Then
            If Not My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value = Nothing Then
                If Not My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value.ToString() = "" Then
                    For e As Integer = 0 To My_Form_Automatique.DataGridView_BAES.Rows.Count - 1
                        If My_Form_Automatique.DataGridView_BAES("Column_BAES_ECL", e).Value = My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value Then
                            'un BAES existe -> vérifier place laissé 
                            'Déterminer si assez de la place en plus peut laisser
                            If Int_decallage_ligne_en_cours < Int_nombre_de_ligne_par_folio Then
                            Else
                                '1)  Pas assez de la place donc créer folio auto et JDB auto?? si 
                                Bool_resultat = False
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End If
        Return Bool_resultat
    End Function


    '4)
    Private Sub Inserer_Depart_INFO(ByVal Str_Desrciption As String, ByVal TYPE_PROTECTION As String, ByVal PROTECTION As String, ByVal INTENSITE As String, ByVal DIFFERENTIEL As String, ByVal AMONT_RAC As String, ByVal APRES_PROT As String, ByVal RACCORDEMENT As String)
        ' Writes the eight given columns into row grey + offset without moving the offset; the
        ' callers advance it.
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Str_Desrciption
        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = TYPE_PROTECTION
        Form_Schema_Elec.DataGridView_Départs.Item("PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = PROTECTION
        Form_Schema_Elec.DataGridView_Départs.Item("INTENSITE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = INTENSITE
        Form_Schema_Elec.DataGridView_Départs.Item("DIFFERENTIEL", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = DIFFERENTIEL
        Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = AMONT_RAC
        Form_Schema_Elec.DataGridView_Départs.Item("APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = APRES_PROT
        Form_Schema_Elec.DataGridView_Départs.Item("RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = RACCORDEMENT
    End Sub
    ''' <summary>
    ''' Insérer description dans depart
    ''' </summary>
    ''' <param name="Str_Texte"></param>
    Private Sub Insérer_description_dans_depart(ByVal Str_Texte As String)
        'DB
        ''Modifier La thierd ligne! avec la description "Arrivée Principale"
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + 1).Value = Str_Texte
    End Sub
    ''''
    Private Sub Modifier_la_continuite_du_JDB_Ne_plus_avoir_de_renvoi_sur_le_folio_en_cours()
        ' Loads the current folio's board rows from the drawing into a new editor. It then
        ' switches row 1 from each of four "with renvoi" types to its "sans renvoi" counterpart.
        ' It runs after each board's departures, so it affects the board's last folio. A type
        ' matching none of the four is left as it was.
        Dim Form_JDB As New Form_JDB_Schema_Elec(Str_HANDLE_folio_en_cours)
        Dim Class_Read_Save_Schema As New Class_Read_Save_Schema
        Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_JDB(Form_Schema_Elec.db, Str_HANDLE_folio_en_cours, Form_JDB, Nothing)
        '
        If Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_et_renvoi.Text Then
            Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_SANS_renvoi.Text
        Else
            If Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_TRAVESANT_AVEC_renvoi.Text Then
                Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_TRAVESANT_SANS_renvoi.Text
            Else
                If Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE2.Text Then
                    Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI.Text
                Else
                    If Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE3.Text Then
                        Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI.Text
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub Inserer_Depart_DATAGRGIVIEW_DEPART(ByVal i As Integer, ByVal Bool_Amont As Boolean, ByVal Str_Type_JDB_Amont As String)
        ' Copies the seven descriptive columns of wizard row i into host row grey + offset. The
        ' offset itself only moves below, for BAES rows.
        Form_Schema_Elec.DataGridView_Départs.Item("NOM_DEPART", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("DESCRIPTION", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("TYPE_CABLE", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("CABLE", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("PUISSANCE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("PUISSANCE", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("LONGUEUR", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("LONGUEUR", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("COMMENTAIRE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("COMMENTAIRE", i).Value
        '
        If Not My_Form_Automatique.DataGridView_Départs("TYPE_PROTECTION", i).Value = "" Then
            ' Protection fields are written only when the wizard row has a protection type.
            ' PROTECTION always gets the parameter form's breaker text, whatever type the row
            ' holds.
            Form_Schema_Elec.DataGridView_Départs.Item("TYPE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("TYPE_PROTECTION", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text
            Form_Schema_Elec.DataGridView_Départs.Item("INTENSITE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("INTENSITE", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("DIFFERENTIEL", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("DIFFERENTIEL", i).Value
            '
            If Bool_Amont = True Then
                ' AMONT_RAC is chosen from three inputs. With Bool_Amont True, "Tétra" and the
                ' unifilar option off, it takes the next upstream rotation text. With Bool_Amont
                ' False, "Tétra" and unifilar off, it takes the next downstream text. Every other
                ' case gets the fixed Rac_amont or Rac_Milieu text.
                If Str_Type_JDB_Amont = "Tétra" Then
                    'Indiquer le raccordement amont phase 
                    If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
                        Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Indiquer_texte_raccordement_AMONT_equilibrage()
                    Else
                        Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text
                    End If
                Else
                    Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text
                End If
            Else
                If Str_Type_JDB_Amont = "Tétra" Then
                    'Indiquer le raccordement aval phase 
                    If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
                        Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Indiquer_texte_raccordement_AVAL_equilibrage()
                    Else
                        Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu.Text
                    End If
                Else
                    Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu.Text
                End If
            End If


            '
            If My_Form_Automatique.DataGridView_Départs("Column_Aval", i).Value = "" Then
                ' An empty downstream column gets the "none" text. Otherwise its value, such as
                ' Contacteur or Télerupteur, is written as is; step 10 tests the same values to
                ' add relays.
                Form_Schema_Elec.DataGridView_Départs.Item("APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_protection_Aucun.Text
            Else
                Form_Schema_Elec.DataGridView_Départs.Item("APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("Column_Aval", i).Value
            End If
            '
            If Not My_Form_Automatique.DataGridView_Départs("Column_ACCESSOIRE_PROTECTION", i).Value = Nothing Then
                If Not My_Form_Automatique.DataGridView_Départs("Column_ACCESSOIRE_PROTECTION", i).Value = "" Then
                    Form_Schema_Elec.DataGridView_Départs.Item("ACCESSOIRE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("Column_ACCESSOIRE_PROTECTION", i).Value
                End If
            End If
            '
            Using My_Class_Read_Save_Schema = New Class_Read_Save_Schema()
                ' The terminal name is derived from the protection type alone.
                Form_Schema_Elec.DataGridView_Départs.Item("RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Class_Read_Save_Schema.Str_nom_borne(My_Form_Automatique.DataGridView_Départs("TYPE_PROTECTION", i).Value)
            End Using
        End If
        '
        If Not My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value = Nothing Then
            ' Each BAES whose ECL column equals the departure name adds one row below it, moving
            ' the shared offset so the caller's next departure lands after it. Two matching BAES
            ' give two rows. A BAES row takes the departure's protection type but empty PROTECTION
            ' and AMONT_RAC, and uses the left-connection text after protection.
            If Not My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value.ToString() = "" Then
                For e As Integer = 0 To My_Form_Automatique.DataGridView_BAES.Rows.Count - 1
                    If My_Form_Automatique.DataGridView_BAES("Column_BAES_ECL", e).Value = My_Form_Automatique.DataGridView_Départs("NOM_DEPART", i).Value Then
                        'un BAES existe -> vérifier place laissé 
                        'Déterminer si assez de la place en plus peut laisser
                        'Ajoouter Le BAES
                        Int_decallage_ligne_en_cours += 1
                        Form_Schema_Elec.DataGridView_Départs.Item("NOM_DEPART", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_BAES("Column_BAES_Nom", e).Value
                        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_BAES("Column_BAES_Description", e).Value
                        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_BAES("Column_BAES_Type_cable", e).Value
                        Form_Schema_Elec.DataGridView_Départs.Item("CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_BAES("Column_BAES_Cable", e).Value
                        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_Départs("TYPE_PROTECTION", i).Value
                        '
                        Using My_Class_Read_Save_Schema = New Class_Read_Save_Schema()
                            Form_Schema_Elec.DataGridView_Départs.Item("RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Class_Read_Save_Schema.Str_nom_borne_avec_BAES(My_Form_Automatique.DataGridView_Départs("TYPE_PROTECTION", i).Value)
                        End Using
                        Form_Schema_Elec.DataGridView_Départs.Item("APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Raccord_Gauche.Text
                        Form_Schema_Elec.DataGridView_Départs.Item("PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = ""
                        Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = ""
                        'INTENSITE
                        If My_Form_Automatique.DataGridView_Départs("TYPE_PROTECTION", i).Value = "Tétra" Then
                        Else
                            If My_Form_Automatique.DataGridView_Départs("TYPE_PROTECTION", i).Value = "Tri" Then
                            End If
                        End If
                    End If
                    '
                Next
            End If
        End If
    End Sub
    '
    Private Sub Inserer_Relayage(ByVal Str_Nom_bloc As String, ByVal Str_texte As String, ByVal Str_REPERE As String)
        ' Reads the handle of the departure at the current row, sets that row's description, and
        ' inserts the named block at that departure's position. Str_HANDLE_bloc_Autre starts empty
        ' and is passed to the insertion before the REPERE attribute is set and the block exploded
        ' and deleted.
        Dim Str_HANDLE_depart_en_cours As String = Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_DEPART", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value
        'DB 
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Str_texte
        Dim Point_Insertion_bloc_Autre_point_insertion As New Point3d(0, 0, 0)
        Dim Str_HANDLE_bloc_Autre As String = ""
        Using Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema()
            Class_Insertion_Modification_Schema.Position_Schema_Elec_Bloc(Form_Schema_Elec.db, Str_HANDLE_depart_en_cours, Point_Insertion_bloc_Autre_point_insertion)
            Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(Form_Schema_Elec.db, Str_Nom_bloc, Point_Insertion_bloc_Autre_point_insertion, Str_HANDLE_bloc_Autre, "")
            Class_Insertion_Modification_Schema.Bloc_modifier_attribut_REPERE(Form_Schema_Elec.db, Str_HANDLE_bloc_Autre, Str_REPERE)
            Class_Insertion_Modification_Schema.Explose_bloc_and_sup(Form_Schema_Elec.db, Str_HANDLE_bloc_Autre)
        End Using
    End Sub

    '4)
    Private Sub Inserer_Compteur(ByVal Str_Desrciption As String, ByVal TYPE_PROTECTION As String, ByVal AMONT_RAC As String)
        ' Fills one meter row: the description is prefixed to the meter name, there is no
        ' protection, and the meter and renvoi texts come from the parameter form. The offset is
        ' left to the caller.
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = "Compteur#avec protection#" + Str_Desrciption
        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = TYPE_PROTECTION
        Form_Schema_Elec.DataGridView_Départs.Item("PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Aucune.Text
        Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = AMONT_RAC
        Form_Schema_Elec.DataGridView_Départs.Item("APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Compteur_aval_protection.Text
        Form_Schema_Elec.DataGridView_Départs.Item("RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Renvois.Text
    End Sub
    ''''
    '5a) Insérer JDB_Amont_GENERAL
    Private Sub Inserer_JDB_Amont_GENERAL()
        ' Fills row 0 of the current folio's board editor with the general switch type, the
        ' upstream through type and its accessory, and the fixed name.
        Dim Form_JDB As New Form_JDB_Schema_Elec(Str_HANDLE_folio_en_cours)
        Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        Form_JDB.DataGridView_JDB("Column_Type_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Amont_traversant.Text
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        End If
        Form_JDB.DataGridView_JDB("Column_Acc_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE.Text
        Form_JDB.DataGridView_JDB("Column_Nom_JDB", 0).Value = "AMONT GENERAL"
    End Sub
    ''''
    Private Sub Inserer_JDB_GENERAL(ByVal Str_Nom_JDB As String)
        ' A colour applies only to boards named exactly "JDB SOUS COMPTEUR : " plus a listed
        ' meter, compared case-insensitively, with the first match kept. Other names stay at -1
        ' and get no colour.
        Dim Int_valeur_couleur_valeur As Integer = -1
        For e As Integer = 0 To My_Form_Automatique.ListBox_compteurs.Items.Count - 1
            Dim Str_compteur As String = My_Form_Automatique.ListBox_compteurs.Items.Item(e)
            If Str_Nom_JDB = "JDB SOUS COMPTEUR : " & Str_compteur Then
                Int_valeur_couleur_valeur = e
                Exit For
            End If
        Next
        '
        Dim Form_JDB As New Form_JDB_Schema_Elec(Str_HANDLE_folio_en_cours)
        Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        Form_JDB.DataGridView_JDB("Column_Type_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Amont_traversant.Text
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        End If
        Form_JDB.DataGridView_JDB("Column_Acc_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE.Text
        Form_JDB.DataGridView_JDB("Column_Nom_JDB", 0).Value = Str_Nom_JDB
        If Not Int_valeur_couleur_valeur = -1 Then
            ' The meter's list index must exist in the colour column's items, or Items throws
            ' ArgumentOutOfRangeException.
            Form_JDB.DataGridView_JDB("Column_Couleur", 0).Value = Form_JDB.Column_Couleur.Items(Int_valeur_couleur_valeur)
        End If
    End Sub
    ''''
    '3) Insérer DISJ_GENERAL
    Private Sub Inserer_DISJ_GENERAL(ByVal Str_Nom_JDB As String, ByVal y As Integer, ByVal Bool_continuite_pas_de_disj_general As Boolean, ByVal Str_Type_JDB_Amont As String, Optional ByVal Int_slection_couleur_comobobox As Integer = -1)
        ' Row 0 is always the upstream through board. With Bool_continuite_pas_de_disj_general
        ' False, row 1 becomes protection row y's breaker. With it True, row 1 becomes a through
        ' board with renvoi, as used on continuation folios.
        Dim Form_JDB As New Form_JDB_Schema_Elec(Str_HANDLE_folio_en_cours)
        Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        Form_JDB.DataGridView_JDB("Column_Type_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Amont_traversant.Text
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        End If
        Form_JDB.DataGridView_JDB("Column_Acc_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE.Text
        Form_JDB.DataGridView_JDB("Column_Nom_JDB", 0).Value = Str_Nom_JDB
        If Not Int_slection_couleur_comobobox = -1 Then
            Form_JDB.DataGridView_JDB("Column_Couleur", 0).Value = Form_JDB.Column_Couleur.Items(Int_slection_couleur_comobobox)
        End If
        ''
        If Bool_continuite_pas_de_disj_general = False Then
            '4)
            Form_JDB.DataGridView_JDB("Column_Niveau", 1).Value = "Niveau Milieu"
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_type_protection", y).Value
            Dim Str_type_protection As String = CStr(My_Form_Automatique.DataGridView_Protection("Column_type_protection", y).Value)
            ' Under a Tétra supply, Mono and Uni+Neutre breakers take the next breaker-side
            ' rotation value, while others get the protection-and-renvoi type. The
            ' Str_Type_JDB_Amont passed in is the general switch type at every call in this file.
            If Str_Type_JDB_Amont = "Tétra" Then
                If Str_type_protection = "Mono" Or Str_type_protection = "Uni+Neutre" Then
                    Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Indiquer_NON_JDB_AVAL_equilibrage()
                Else
                    Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_et_renvoi.Text
                End If
            Else
                Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_et_renvoi.Text
            End If
            '
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_type_protection", y).Value
            End If
            ' A filled contactor cell selects the contactor accessory and costs one extra line,
            ' which is why the offset moves here.
            If My_Form_Automatique.DataGridView_Protection("Column_Contacteur", y).Value = "" Then
                Form_JDB.DataGridView_JDB("Column_Acc_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_Accessoire.Text
            Else
                Form_JDB.DataGridView_JDB("Column_Acc_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_Contacteur.Text
                Int_decallage_ligne_en_cours += 1
            End If
            Form_JDB.DataGridView_JDB("Column_Nom_JDB", 1).Value = "JDB GENERAL - " & My_Form_Automatique.DataGridView_Protection("Column_Nom_JDB", y).Value
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_type_protection", y).Value
            Form_JDB.DataGridView_JDB("PROTECTION", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_JDB_protection", y).Value
            Form_JDB.DataGridView_JDB("INTENSITE", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_calibre", y).Value
            Form_JDB.DataGridView_JDB("DIFFERENTIEL", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_Différentiel", y).Value
            Form_JDB.DataGridView_JDB("ACCESSOIRE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_Accessoire", y).Value
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_Protection("Column_type_protection", y).Value
            End If
            ' The description lands on grey + 1, the row following the grey row, regardless of the
            ' current offset.
            Insérer_description_dans_depart("JDB GENERAL #" & My_Form_Automatique.DataGridView_Protection("Column_Nom_JDB", y).Value)
        Else
            ' The continuation board repeats only the name and type. No rating or differential is
            ' carried over from the protection row.
            Form_JDB.DataGridView_JDB("Column_Niveau", 1).Value = "Niveau Milieu"
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.ComboBox_inter_type.Text
            Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_TRAVESANT_AVEC_renvoi.Text
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.ComboBox_inter_type.Text
            End If
            Form_JDB.DataGridView_JDB("Column_Acc_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_Accessoire.Text
            Form_JDB.DataGridView_JDB("Column_Nom_JDB", 1).Value = "JDB GENERAL - " & My_Form_Automatique.DataGridView_Protection("Column_Nom_JDB", y).Value
        End If
    End Sub
    ''''
    '2) InsérerArrivé_JDB_ARRIVEE
    Private Sub Inserer_JDB_ARRIVEE()
        ' Row 0 is the arrival, named from the "from" field. Row 1 is the general switch feeding
        ' JDB GENERAL, with the entered calibre.
        Dim Form_JDB As New Form_JDB_Schema_Elec(Str_HANDLE_folio_en_cours)
        Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        Form_JDB.DataGridView_JDB("Column_Type_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Arrivée.Text
        Form_JDB.DataGridView_JDB("Column_Nom_JDB", 0).Value = My_Form_Automatique.TextBox_depuis.Text
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 0).Value = My_Form_Automatique.ComboBox_inter_type.Text
        End If
        '
        Form_JDB.DataGridView_JDB("Column_Niveau", 1).Value = "Niveau Milieu"
        Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.ComboBox_inter_type.Text
        Form_JDB.DataGridView_JDB("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_arrivée.Text
        Form_JDB.DataGridView_JDB("APRES_PROT", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE.Text
        Form_JDB.DataGridView_JDB("Column_Nom_JDB", 1).Value = "JDB GENERAL"
        ' This test is an exact, case-insensitive equality on TNC. Under TNC both the arrival type
        ' and the switch text are replaced.
        If My_Form_Automatique.ComboBox_regime_neutre.Text = "TNC" Then
            Form_JDB.DataGridView_JDB("Column_Type_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC.Text
            Form_JDB.DataGridView_JDB("PROTECTION", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC.Text
        Else
            Form_JDB.DataGridView_JDB("PROTECTION", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Interrupteur.Text
        End If
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
            Form_JDB.DataGridView_JDB("TYPE_PROTECTION", 1).Value = My_Form_Automatique.ComboBox_inter_type.Text
        End If
        Form_JDB.DataGridView_JDB("INTENSITE", 1).Value = My_Form_Automatique.TextBox_inter_calibre.Text
        ' When the emergency stop is chosen, the general switch gets the MX coil accessory; step
        ' 10a draws its MX-GEN relay.
        If My_Form_Automatique.CheckBox_AU.Checked = True Then
            Form_JDB.DataGridView_JDB("ACCESSOIRE_PROTECTION", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bobine_MX.Text
        End If
    End Sub
    ''''
End Class
