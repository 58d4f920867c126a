' Collects Excel workbooks in a list grid, loads each one into DataGridView_jalrinia and labels
' every row from the dot count of its Raccordement value. It then numbers the rows into folios of
' nine positions, checks them, and passes each workbook to the drawing step with a DWG path beside
' it. UPDATE_FICHIER_EXCEL must run before ANALYSER_EXCEL_SI_OK and before generation, because
' both read the grid it fills. The folio and position counters are form fields: it resets them,
' and the positioning methods advance them row by row. Option Compare Text makes every string =
' and <> here case-insensitive, while Equals, Contains and StartsWith stay case-sensitive.
Option Compare Text
Imports System.IO
Public Class Dialog_Interface_jalrinia_concet


    ''' <summary>
    ''' Sets DialogResult before closing, so a caller that used ShowDialog receives OK; the Cancel
    ''' handler below does the same with Cancel.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' NOUVEAU starts a new folio at position 1. CONTINU moves to the next position on the current
    ''' folio and rolls over to a new folio once the per-folio limit is passed.
    ''' </summary>
    Enum Type_MAJ_FOLIO
        NOUVEAU
        CONTINU
    End Enum
    ''' <summary>
    ''' Shared by the positioning methods. UPDATE_FICHIER_EXCEL resets them to folio 0, position 1
    ''' and nine lines per folio before each import, so importing the same workbook twice gives the
    ''' same numbers.
    ''' </summary>
    Private int_folio_en_cours As Integer = 0
    Private int_position_en_cours As Integer = 1
    Private Int_nombre_de_ligne_par_folio As Integer = 9
    ''' <summary>
    ''' These are the marker strings written into the Type_Ligne column. Every later decision
    ''' compares that column against the public Var_EXCEL_* copies, so each marker must stay
    ''' distinct when case is ignored.
    ''' </summary>
    Private Str_01 As String = "┠───────────AMONT_DEPART"
    Private Str_02 As String = "┗ARRIVEE┓"
    Private Str_03 As String = "........┠─────────DEPART"
    Private Str_04 As String = "........┣JDB┓"
    Private Str_05 As String = "........┃...┠─────DEPART"
    Private Str_06 As String = "........┃...┣JDB┓"
    Private Str_07 As String = "........┃...┃...┠─DEPART"
    Private Str_08 As String = "........┃...┃...╏JDB"
    ''' <summary>
    ''' Initialised from the private strings above when the form is built, because field
    ''' initialisers run in order. Classification and positioning read only these public copies.
    ''' </summary>
    Public Var_EXCEL_AMONT_ARRIVEE As String = Str_01
    Public Var_EXCEL_JBD_ARRIVEE As String = Str_02
    Public Var_EXCEL_JDB_MILIEU As String = Str_04
    Public Var_EXCEL_JDB_AVAL As String = Str_06
    Public Var_EXCEL_JDB_AVAL_SOUS_AVAL As String = Str_08
    Public Var_EXCEL_DEPART_AMONT As String = Str_03
    Public Var_EXCEL_DEPART_MILIEU As String = Str_05
    Public Var_EXCEL_DEPART_AVAL As String = Str_07
    ''' <summary>
    ''' Cleared on every NOUVEAU folio update; Definit_la_position reads it when it places a JDB
    ''' aval row.
    ''' </summary>
    Private bool_deja_JDB_aval_deja_inseer As Boolean = False
    ''' <summary>
    ''' Imports one workbook into DataGridView_jalrinia and fills Type_Ligne, PE, FOLIO and POSITION
    ''' in three passes: classification, clearing PE on arrival and JDB rows, then folio numbering.
    ''' The Using block disposes the Excel importer before classification starts, so the grid must
    ''' already hold every imported value by then.
    ''' </summary>
    Private Sub UPDATE_FICHIER_EXCEL(Str_PATH_fichier_EXCEL As String)

        int_folio_en_cours = 0
        int_position_en_cours = 1
        Int_nombre_de_ligne_par_folio = 9

        ' EFFACE LA LISTE
        DataGridView_jalrinia.Rows.Clear()
        ' True from the first JDB row until the next row with zero or one dot. It decides whether
        ' a JDB row opens as MILIEU or nests below one.
        Dim bool_je_suis_dans_une_jdb As Boolean = False
        Using CONCEPT_JALRINIA As New Class_DRANERO_Excel
            Maj_texte_information_logiciel("Import EXCEL  : " & Str_PATH_fichier_EXCEL)
            CONCEPT_JALRINIA.Importer_JALRINIA_depuis_excel(DataGridView_jalrinia, Str_PATH_fichier_EXCEL)
            Maj_texte_information_logiciel("///////////////////////////// FIN Import EXCEL///////////////////////////// ")
        End Using
        Dim Str_JBD_encours As String = ""
        Dim Int_ROW_JDB_encours_milieu As Integer = -1
        Dim Int_ROW_JDB_encours_aval As Integer = -1

        ' determine le type de Ligne
        For i As Integer = 0 To DataGridView_jalrinia.Rows.Count - 1

            ' Rows without a Raccordement are left unclassified and do not change the JDB state.
            If DataGridView_jalrinia("Column_JALRINIA_Raccordement", i).Value = Nothing Then Continue For
            If CStr(DataGridView_jalrinia("Column_JALRINIA_Raccordement", i).Value) = "" Then Continue For

            ' compte le nombre de . dans le raccordement.
            Dim int_nombre_de_point_de_raccordement As Integer = DataGridView_jalrinia("Column_JALRINIA_Raccordement", i).Value.ToString.Split(".").Count - 1

            ' Zero dots marks a top-level arrival and one dot a JDB arrival. Both end any JDB in
            ' progress.
            If int_nombre_de_point_de_raccordement = 0 Then
                DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_AMONT_ARRIVEE
                bool_je_suis_dans_une_jdb = False
                Str_JBD_encours = "AMONT"
                Continue For
            End If
            If int_nombre_de_point_de_raccordement = 1 Then
                DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JBD_ARRIVEE
                bool_je_suis_dans_une_jdb = False
                Str_JBD_encours = "AMONT"
                Continue For
            End If
            ' With two or more dots, the row is a JDB if some other row's Raccordement begins with
            ' this value plus a dot; otherwise it is a departure. The scan covers the whole grid,
            ' including rows above. Example: "A.B.C" is a JDB when "A.B.C.D" exists anywhere, but
            ' "A.B.CD" does not count because of the required dot.
            If int_nombre_de_point_de_raccordement > 1 Then
                ' Chercher la ou le suivant se connecte.
                Dim Str_recherche_raccordement As String = DataGridView_jalrinia("Column_JALRINIA_Raccordement", i).Value
                Dim bool_trouver As Boolean = False
                For j As Integer = 0 To DataGridView_jalrinia.Rows.Count - 1
                    If DataGridView_jalrinia("Column_JALRINIA_Raccordement", j).Value = Nothing Then Continue For
                    If j = i Then Continue For
                    If DataGridView_jalrinia("Column_JALRINIA_Raccordement", j).Value.ToString.StartsWith(Str_recherche_raccordement & ".") Then
                        If DataGridView_jalrinia("Column_JALRINIA_Raccordement", j).Value = DataGridView_jalrinia("Column_JALRINIA_Raccordement", i).Value Then Continue For
                        bool_trouver = True
                        Exit For
                    End If
                Next
                If bool_trouver = False Then
                    ' determine si une JDB est encours.
                    Vérifier_si_je_change_pas_de_jdb(i, Int_ROW_JDB_encours_milieu, Int_ROW_JDB_encours_aval, Str_JBD_encours)
                    ' This is the same dot count as above. Since this branch needs more than one
                    ' dot, "< 3" means exactly two. Example: "A.B.C" (2 dots) becomes
                    ' DEPART_AMONT, "A.B.C.D" (3) DEPART_MILIEU, and "A.B.C.D.E" (4 or more)
                    ' DEPART_AVAL.
                    Dim Int_nombre_terminaison As Integer = DataGridView_jalrinia("Column_JALRINIA_Raccordement", i).Value.Split(".").Length - 1
                    ' Si la chaine est inférieur à ?? c'est un depart.
                    If Int_nombre_terminaison < 3 Then
                        DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_DEPART_AMONT
                        Continue For
                    End If
                    If Int_nombre_terminaison = 3 Then
                        DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_DEPART_MILIEU
                        Continue For
                    End If
                    If Int_nombre_terminaison > 3 Then
                        DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_DEPART_AVAL
                        Continue For
                    End If
                End If

                ' test si JdB milieu existe
                If bool_je_suis_dans_une_jdb = False Then
                    'je suis associé à une nouvelle JdB
                    DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JDB_MILIEU
                    ' The first JDB after an arrival becomes MILIEU whatever its depth. It records
                    ' its own row as the milieu row and clears the aval row.
                    Str_JBD_encours = "MILIEU"
                    Int_ROW_JDB_encours_milieu = i
                    Int_ROW_JDB_encours_aval = -1
                    bool_je_suis_dans_une_jdb = True
                Else
                    ' je suis Aval
                    If int_nombre_de_point_de_raccordement > 3 Then
                        ' Inside a JDB, depth picks the level: four or more dots gives
                        ' AVAL_SOUS_AVAL, exactly three gives AVAL, and exactly two reopens a
                        ' MILIEU JDB, which also resets the aval row. Example: after "A.B.C" opens
                        ' a JDB, "A.B.C.D" with children becomes JDB_AVAL.
                        DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JDB_AVAL_SOUS_AVAL
                        Str_JBD_encours = "AVAL"
                        Int_ROW_JDB_encours_milieu = i
                    Else
                        If int_nombre_de_point_de_raccordement > 2 Then
                            'je suis Aval
                            DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JDB_AVAL
                            Str_JBD_encours = "AVAL"
                            Int_ROW_JDB_encours_milieu = i
                        Else
                            ' je suis JDB milieu 
                            DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JDB_MILIEU
                            Str_JBD_encours = "MILIEU"
                            Int_ROW_JDB_encours_milieu = i
                            Int_ROW_JDB_encours_aval = -1
                            bool_je_suis_dans_une_jdb = True
                        End If
                    End If

                End If

            End If
        Next


        Dim bool_afficher_attention As Boolean = True

        For i As Integer = 0 To DataGridView_jalrinia.Rows.Count - 1
            ' Clears the PE cell on JDB arrival and JDB rows, so only departures and top-level
            ' arrivals keep a PE value.
            If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JBD_ARRIVEE Then DataGridView_jalrinia("Column_PE", i).Value = ""
            If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JDB_MILIEU Then DataGridView_jalrinia("Column_PE", i).Value = ""
            If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JDB_AVAL Then DataGridView_jalrinia("Column_PE", i).Value = ""
            If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Var_EXCEL_JDB_AVAL_SOUS_AVAL Then DataGridView_jalrinia("Column_PE", i).Value = ""
        Next

        ' Numbering pass. Each typed row is placed from its own type and the type of the row
        ' directly above it, in grid order; untyped rows are skipped but still count as the row
        ' above for the next one.
        For i As Integer = 0 To DataGridView_jalrinia.Rows.Count - 1
            Maj_texte_information_logiciel("Je définis les positions : " & i)
            If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = Nothing Then Continue For
            If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = "" Then Continue For
            ' Row 0 opens folio 0 at position 1 without going through Definit_la_position, and the
            ' counter then stands at 2. If row 0 is untyped, row 1 is placed through
            ' Definit_la_position instead.
            If i = 0 Then
                DataGridView_jalrinia("Column_JALRINIA_FOLIO", i).Value = int_folio_en_cours
                DataGridView_jalrinia("Column_JALRINIA_POSITION", i).Value = int_position_en_cours
                int_position_en_cours += 1
                Continue For
            End If
            ' Définit la position dans le shéma
            Definit_la_position(DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i - 1).Value, i)
        Next

        DataGridView_jalrinia.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Compares the current Raccordement with those of the tracked JDB rows using Contains, so a
    ''' match anywhere in the string counts, not only at the start. A lost aval row drops the label
    ''' to MILIEU and a lost milieu row drops it to AMONT; the milieu test runs second, so it wins
    ''' when both fail. An index of -1 means no row is tracked.
    ''' </summary>
    Private Sub Vérifier_si_je_change_pas_de_jdb(i As Integer, ByVal Int_Row_JDB_milieu As Integer, ByVal Int_Row_JDB_aval As Integer, ByRef Str_jBD_encours_position As String)
        ' mise à jour pour ne pas affecter mal les raccordements lors que une JDB est à l'interieur d'une autre.

        Dim Str_raccordement_Actuel As String = DataGridView_jalrinia("Column_JALRINIA_Raccordement", i).Value
        If Int_Row_JDB_aval <> -1 Then

            ' Verifie que je suis encore dans la jdb aval.
            If Str_raccordement_Actuel.Contains(DataGridView_jalrinia("Column_JALRINIA_Raccordement", Int_Row_JDB_aval).Value) = False Then
                ' Je ne suis plus dans cette JdB Aval
                Int_Row_JDB_aval = -1
                Str_jBD_encours_position = "MILIEU"
            End If
        End If

        If Int_Row_JDB_milieu <> -1 Then
            ' Je verifie que je suis toujours dans cette JdB.
            If Str_raccordement_Actuel.Contains(DataGridView_jalrinia("Column_JALRINIA_Raccordement", Int_Row_JDB_milieu).Value) = False Then
                Int_Row_JDB_milieu = -1
                Str_jBD_encours_position = "AMONT"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Places one row on the folio grid. The first parameter holds the Type_Ligne marker of the row
    ''' above, not a Raccordement. Every JDB row starts a new folio. Arrivals and departures
    ''' continue the current folio only after a row of a matching kind, and DEPART_AVAL always
    ''' continues.
    ''' </summary>
    Private Sub Definit_la_position(ByVal Str_raccordement_ligne_avant As String, Int_row_en_cours As Integer)

        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_JBD_ARRIVEE Then
            Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
            ' Reserves two extra positions after a JDB arrival: the arrival lands at 1, the
            ' counter moves to 3, and a following DEPART_AMONT continues at 4. Overflow is checked
            ' only inside Mise_a_jour_folio_position, on the next call.
            int_position_en_cours += 2
        End If
        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_JDB_MILIEU Then
            Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
        End If
        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_JDB_AVAL Then
            If bool_deja_JDB_aval_deja_inseer = False Then
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
            Else
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
            End If
        End If
        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_JDB_AVAL_SOUS_AVAL Then
            Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
        End If
        ' Consecutive top-level arrivals share a folio. The first of a run starts a new folio at 1
        ' and bumps the counter to 2, so the next arrival lands at 3.
        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_AMONT_ARRIVEE Then
            If Str_raccordement_ligne_avant = Var_EXCEL_AMONT_ARRIVEE Then
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.CONTINU, Int_row_en_cours)
            Else
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
                int_position_en_cours += 1
            End If

        End If
        ' A DEPART_AMONT stays on the folio after its JDB arrival or after another DEPART_AMONT;
        ' after any other row it starts a new folio.
        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_DEPART_AMONT Then
            If Str_raccordement_ligne_avant = Var_EXCEL_DEPART_AMONT Or Str_raccordement_ligne_avant = Var_EXCEL_JBD_ARRIVEE Then
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.CONTINU, Int_row_en_cours)
            Else
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
            End If
        End If
        ' A DEPART_MILIEU stays on the folio after a JDB_MILIEU or another DEPART_MILIEU; after
        ' any other row it starts a new folio.
        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_DEPART_MILIEU Then
            If Str_raccordement_ligne_avant = Var_EXCEL_DEPART_MILIEU Or Str_raccordement_ligne_avant = Var_EXCEL_JDB_MILIEU Then
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.CONTINU, Int_row_en_cours)
            Else
                Mise_a_jour_folio_position(Type_MAJ_FOLIO.NOUVEAU, Int_row_en_cours)
            End If

        End If
        ' DEPART_AVAL never starts a folio by itself. It moves on one position and rolls over only
        ' when the folio is full.
        If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = Var_EXCEL_DEPART_AVAL Then
            Mise_a_jour_folio_position(Type_MAJ_FOLIO.CONTINU, Int_row_en_cours)
        End If
    End Sub


    ''' <summary>
    ''' Advances the shared counters and writes them to row i. NOUVEAU opens folio + 1 at position
    ''' 1, CONTINU adds one position, and any position above Int_nombre_de_ligne_par_folio rolls to
    ''' position 1 of the next folio. Example with nine lines: a CONTINU at position 9 gives 10,
    ''' which becomes position 1 of the next folio.
    ''' </summary>
    Private Sub Mise_a_jour_folio_position(VAL_MAJ As Type_MAJ_FOLIO, i As Integer)


        If VAL_MAJ = Type_MAJ_FOLIO.NOUVEAU Then
            bool_deja_JDB_aval_deja_inseer = False
        End If

        If VAL_MAJ = Type_MAJ_FOLIO.NOUVEAU Then
            int_folio_en_cours += 1
            int_position_en_cours = 1
        End If
        If VAL_MAJ = Type_MAJ_FOLIO.CONTINU Then int_position_en_cours += 1
        If int_position_en_cours > Int_nombre_de_ligne_par_folio Then
            int_folio_en_cours += 1
            int_position_en_cours = 1
        End If

        ' mise à jour !
        DataGridView_jalrinia("Column_JALRINIA_FOLIO", i).Value = int_folio_en_cours
        DataGridView_jalrinia("Column_JALRINIA_POSITION", i).Value = int_position_en_cours
    End Sub

    ''' <summary>
    ''' Colours failing cells light coral and returns False if any check fails. It checks every row
    ''' instead of stopping at the first error, so all failing cells show at once. It only reads the
    ''' grid, so UPDATE_FICHIER_EXCEL must have run first.
    ''' </summary>
    Private Function ANALYSER_EXCEL_SI_OK() As Boolean
        ANALYSER_EXCEL_SI_OK = True
        Dim Str_message As String = ""


        'effacer les alertes
        For i As Integer = 0 To DataGridView_jalrinia.Rows.Count - 1
            For j As Integer = 0 To DataGridView_jalrinia.Columns.Count - 1
                ' Setting BackColor to Nothing returns each cell to the grid's default style, so
                ' colours from an earlier analysis do not linger.
                DataGridView_jalrinia(j, i).Style.BackColor = Nothing
            Next
        Next

        ' Vérification si les type de lignes sont connu
        For i As Integer = 0 To DataGridView_jalrinia.RowCount - 1
            ' A row whose Type_Ligne is missing or empty fails here, because VB treats Nothing as
            ' equal to the empty string in this comparison.
            If DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Value = "" Then
                Str_message += vbCrLf & "Manque indication JDB" & vbCrLf
                DataGridView_jalrinia("Column_JALRINIA_Type_Ligne", i).Style.BackColor = Color.LightCoral
                ANALYSER_EXCEL_SI_OK = False
            End If
        Next

        'Vérification si les protection encode existe dans Plsbrasanix
        For i As Integer = 0 To DataGridView_jalrinia.RowCount - 1

            ' Each non-empty Protection value must appear among the items of the PROTECTION column
            ' of Form_Schema_Elec.DataGridView_Départs. The match is exact and case-sensitive
            ' because Test_presence_valeur uses String.Equals.
            Dim Str_valeur_de_protection As String = DataGridView_jalrinia("Column_JALRINIA_Protection", i).Value
            If Str_valeur_de_protection = Nothing Then Continue For
            If Str_valeur_de_protection = "" Then Continue For
            If Test_presence_valeur(Str_valeur_de_protection, Form_Schema_Elec.DataGridView_Départs.Columns("PROTECTION")) = False Then
                Str_message += vbCrLf & "Erreur aucune correspondance entre votre valeur = " & Str_valeur_de_protection & " et le logiciel DRANERO BRASANIX. Reprendre votre table de correspondance"
                DataGridView_jalrinia("Column_JALRINIA_Protection", i).Style.BackColor = Color.LightCoral
                ANALYSER_EXCEL_SI_OK = False
            End If
        Next

    End Function
    ''' <summary>
    ''' Searches the Items of any object that exposes them, resolved at run time through late
    ''' binding, and returns False for an empty list. Each item is converted to String before the
    ''' comparison.
    ''' </summary>
    Private Function Test_presence_valeur(Str_valeur As String, ByVal Colum_Comobox As Object) As Boolean
        Test_presence_valeur = False

        For i As Integer = 0 To Colum_Comobox.Items.Count - 1
            Dim Str_valeur_combobox As String = Colum_Comobox.Items(i)

            If Str_valeur_combobox.Equals(Str_valeur) Then
                Return True
            End If
        Next
    End Function
    Public Sub Maj_texte_information_logiciel(Str_texte_a_ajouter As String)
        ' Does nothing while the form is hidden, so log lines sent before it is shown are lost.
        If Me.Visible = False Then Exit Sub

        Dim info As Integer = RichTextBox_Info_Commande_1.Text.Length
        RichTextBox_Info_Commande_1.AppendText(vbCrLf & Str_texte_a_ajouter)
        ' Mono keeps the last selection's length through SelectionStart, which can empty the selection below (SelectionColor then fails).
        RichTextBox_Info_Commande_1.SelectionLength = 0
        ' The RichTextBox stores a line break as a single character, so the new line (break plus
        ' text) spans Str_texte_a_ajouter.Length + 1 characters, starting at the old length.
        RichTextBox_Info_Commande_1.SelectionStart = info
        RichTextBox_Info_Commande_1.SelectionLength = Str_texte_a_ajouter.Length + 1

        RichTextBox_Info_Commande_1.SelectionColor = Color.Black
        ' Collapses the selection to the end so that the caret, and with it the scroll position,
        ' follows the newest line.
        RichTextBox_Info_Commande_1.SelectionStart = RichTextBox_Info_Commande_1.TextLength
        RichTextBox_Info_Commande_1.ScrollToCaret()
    End Sub
    ''' <summary>
    ''' Returns False as soon as one listed PDF or DWG is reported in use by Class_Outils.FileInUse,
    ''' after telling the user which file to close. All PDFs are checked before any DWG. The PDF
    ''' path is the DWG path with ".dwg" replaced, which matches because Ajouter_fichier always
    ''' writes a lowercase .dwg extension.
    ''' </summary>
    Private Function Vérification_si_ok_lancement_generation() As Boolean

        Dim Outils As New Class_Outils

        Maj_texte_information_logiciel("Vérification fichier en cours d'utilisation PDF")
        Vérification_si_ok_lancement_generation = True
        For i As Integer = 0 To DataGridView_Liste_fichier_excel.Rows.Count - 1
            If Outils.FileInUse(DataGridView_Liste_fichier_excel.Item(Column_Path_DWG.Index, i).Value.ToString.Replace(".dwg", ".pdf")) = True Then
                MsgBox(" Fichier  : " & DataGridView_Liste_fichier_excel.Item(Column_Path_DWG.Index, i).Value.ToString.Replace(".dwg", ".pdf") & " en cours d'utilisation, merci de le fermer")
                Vérification_si_ok_lancement_generation = False
                Exit Function

            End If
        Next
        Maj_texte_information_logiciel("Vérification fichier en cours d'utilisation DWG")
        For i As Integer = 0 To DataGridView_Liste_fichier_excel.Rows.Count - 1
            If Outils.FileInUse(DataGridView_Liste_fichier_excel.Item(Column_Path_DWG.Index, i).Value) = True Then
                MsgBox(" Fichier  : " & DataGridView_Liste_fichier_excel.Item(Column_Path_DWG.Index, i).Value & " en cours d'utilisation, merci de le fermer")
                Vérification_si_ok_lancement_generation = False
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Works through the list from the top: check files, import, analyse, draw, then drop the
    ''' finished row. A failed analysis ends the whole run and leaves that workbook and all later
    ''' ones in the list; a file in use also ends it.
    ''' </summary>
    Private Sub GENERER_SCHEMA()

        'vérifier si table tableau excel ok
        For i As Integer = 0 To DataGridView_Liste_fichier_excel.Rows.Count - 1
            Maj_texte_information_logiciel("Début traitement  : " & DataGridView_Liste_fichier_excel.Item(Column_Path_Excel.Index, i).Value)

            ' vérification si lancement ok (tout peut être fermé)
            If Vérification_si_ok_lancement_generation() = False Then Exit Sub

            ' This loads the sheet into DataGridView_jalrinia, which the analysis and the drawing
            ' step then read.
            UPDATE_FICHIER_EXCEL(DataGridView_Liste_fichier_excel.Item(Column_Path_Excel.Index, i).Value)
            Maj_texte_information_logiciel("ANALYSE FICHIER EXCEL  : " & DataGridView_Liste_fichier_excel.Item(Column_Path_Excel.Index, i).Value)
            If ANALYSER_EXCEL_SI_OK() = False Then
                MsgBox("Fichier excel : " & DataGridView_Liste_fichier_excel.Item(Column_Path_Excel.Index, i).Value & " non conforme")
                Maj_texte_information_logiciel("ERREUR CREATION ANNULE")
                Exit For
            End If

            Maj_texte_information_logiciel("VERIFICATION EXCEL OK  : " & DataGridView_Liste_fichier_excel.Item(Column_Path_Excel.Index, i).Value)

            'GENERER lancement création du Dessin
            Form_Schema_Elec.Bool_afficher_message = False
            Form_Schema_Elec.Bool_mise_a_jour_dwg = False
            Form_Schema_Elec.Enabled = False
            ' Form_Schema_Elec stays disabled, with its message and DWG-update flags off, while
            ' the drawing runs. Finally restores all three even if generation throws, and the
            ' exception then still leaves GENERER_SCHEMA.
            Try
                Dim Creation_schema As New Class_Interface_Rochet_concept

                Creation_schema.Importer(Form_Schema_Elec.My_Form_JALRINIA)
                Maj_texte_information_logiciel("DEBUT GENERATION DWG   : " & DataGridView_Liste_fichier_excel.Item(Me.Column_Path_DWG.Index, i).Value)
                Creation_schema.Creation_Schema_EXCEL_JALRINIA(DataGridView_Liste_fichier_excel.Item(Me.Column_Path_DWG.Index, i).Value)


            Finally
                Form_Schema_Elec.Enabled = True
                Form_Schema_Elec.Bool_mise_a_jour_dwg = True
                Form_Schema_Elec.Bool_afficher_message = True
            End Try

            Maj_texte_information_logiciel("FIN GENERATION DWG : " & DataGridView_Liste_fichier_excel.Item(Me.Column_Path_DWG.Index, i).Value)
            RichTextBox_Info_Commande_1.Clear()
            ' Removing row i and stepping i back keeps the loop at index 0, which now holds the
            ' next workbook. The exit test below ends the loop. Example with two rows: after the
            ' first, one row remains and i is -1, so the loop goes on at 0; after the second, none
            ' remain, i is -1, and -1 >= -1 exits.
            DataGridView_Liste_fichier_excel.Rows.RemoveAt(i)
            i = i - 1 'je refait lindex lors de la supprresion
            If i >= DataGridView_Liste_fichier_excel.Rows.Count - 1 Then Exit Sub
        Next

    End Sub



    Private Sub TabPage3_Click(sender As Object, e As EventArgs) Handles TabPage3.Click

    End Sub

    ''' <summary>
    ''' Handles the Analyser, Ouvrir and Sup button columns for one row. Header clicks arrive with
    ''' RowIndex -1, and rows without a path are ignored.
    ''' </summary>
    Private Sub DataGridView_Liste_fichier_excel_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Liste_fichier_excel.CellContentClick
        ' Column_Sup
        ' Column_Ouvrir
        ' Column_Anlayser

        ' controle si c'est une case sans fichier
        If e.RowIndex < 0 Then Exit Sub 'pour eviter BUG avec les valeurs hors liste.
        Dim Str_path_excel As String = DataGridView_Liste_fichier_excel.Item("Column_Path_Excel", e.RowIndex).Value
        If Str_path_excel = "" Then Exit Sub


        ' Analysis only: the grid is filled and coloured, but nothing is generated and the row
        ' stays in the list.
        If e.ColumnIndex = Column_Anlayser.Index Then
            ' analyse fichier
            Maj_texte_information_logiciel("ANALYSE FICHIER EXCEL  : " & Str_path_excel)
            UPDATE_FICHIER_EXCEL(Str_path_excel)
            If ANALYSER_EXCEL_SI_OK() = False Then
                MsgBox("Fichier excel : " & DataGridView_Liste_fichier_excel.Item(Column_Path_Excel.Index, e.RowIndex).Value & " non conforme, voir l'onglet tableau excel et les cellules en rouges")


            End If
        End If

        If e.ColumnIndex = Column_Ouvrir.Index Then
            ' ouverture fichier
            Maj_texte_information_logiciel("OUVERTURE : " & Str_path_excel)
            ' Opens the workbook in the program associated with its extension.
            Process.Start(Str_path_excel)
        End If

        If e.ColumnIndex = Column_Sup.Index Then
            ' suppresion fichier
            DataGridView_Liste_fichier_excel.Rows.RemoveAt(e.RowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Cancelling suppresses the grid's default error dialog for values that do not fit a cell.
    ''' </summary>
    Private Sub DataGridView_Liste_fichier_excel_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_Liste_fichier_excel.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Accepts dropped .xlsx files and folders; the extension test ignores case because of Option
    ''' Compare Text. Any path containing "._" is refused with a message, so a folder whose path
    ''' contains that sequence blocks its files too.
    ''' </summary>
    Private Sub DataGridView_Liste_fichier_excel_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView_Liste_fichier_excel.DragDrop

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim MyFiles() As String

            ' Assign the files to an array.
            MyFiles = e.Data.GetData(DataFormats.FileDrop)
            ' Loop through the array and add the files to the list.
            For Each Fichier As String In MyFiles

                Dim Str_extention As String = Path.GetExtension(Fichier)

                If Str_extention = ".xlsx" Then
                    If Fichier.Contains("._") = False Then
                        Ajouter_fichier(Fichier)
                    Else
                        MsgBox("Impossible d'importer un fichier EXCEL MACOS, merci de sélectionner le fichier WINDOWS", MsgBoxStyle.Critical, "DRANERO-BrasaNix")
                    End If
                End If

                ' bug si dossier
                If Str_extention = "" AndAlso Directory.Exists(Fichier) Then
                    ' A dropped folder with no extension is opened. Only its top-level
                    ' .xlsx files are added.
                    Dim Di As New DirectoryInfo(Fichier)
                    For Each info In Di.GetFiles
                        Dim Str_extention_fichier As String = Path.GetExtension(info.FullName)
                        If Str_extention_fichier = ".xlsx" Then
                            If info.FullName.Contains("._") = False Then
                                Ajouter_fichier(info.FullName)
                            Else
                                MsgBox("Impossible d'importer un fichier EXCEL MACOS, merci de sélectionner le fichier WINDOWS", MsgBoxStyle.Critical, "DRANERO-BrasaNix")
                            End If
                        End If
                    Next
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a row even if the path is already listed. The target DWG reuses the workbook's name
    ''' with a .dwg extension in the same folder, so plan.xlsx gives plan.dwg.
    ''' </summary>
    Public Sub Ajouter_fichier(Str_path As String)
        Dim Str_filename As String = Path.GetFileName(Str_path)
        Dim int_NEW As Integer = DataGridView_Liste_fichier_excel.Rows.Add

        DataGridView_Liste_fichier_excel(Column_Path_Excel.Index, int_NEW).Value = Str_path
        DataGridView_Liste_fichier_excel(Column_Nom_fichier_excel.Index, int_NEW).Value = Str_filename
        DataGridView_Liste_fichier_excel(Column_Nom_fichier_Génerer.Index, int_NEW).Value = Path.ChangeExtension(Str_filename, ".dwg")
        DataGridView_Liste_fichier_excel(Column_Path_DWG.Index, int_NEW).Value = Path.ChangeExtension(Str_path, ".dwg")
    End Sub
    ''' <summary>
    ''' Without setting Effect here, the control refuses the drop and DragDrop never fires.
    ''' </summary>
    Private Sub DataGridView_Liste_fichier_excel_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView_Liste_fichier_excel.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub Button_Ajouter_fichier_excel_Click(sender As Object, e As EventArgs)
        MsgBox("En cours de devellopement, merci d'utiliser le glisser_déposer")
    End Sub


    ''' <summary>
    ''' Copies the template workbook given by Class_Logiciel_DRANERO_Brasanix to the chosen
    ''' location, then opens the copy.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button_ouvrir_excel.Click
        Dim CLASS_logiciel As New Class_Logiciel_DRANERO_Brasanix
        If SaveFileDialog_Excel_XLSX.ShowDialog = DialogResult.OK Then
            FileCopy(CLASS_logiciel.Path_Schema_Elec_SAVE_DRANERO_FICHIER_MODEL_EXCEL, SaveFileDialog_Excel_XLSX.FileName)
            Process.Start(SaveFileDialog_Excel_XLSX.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Shows the model DWG path stored under PARAMETRES-DIVERS / MON-MODEL-LIGHT in the settings
    ''' file; the label's Text and Tag both hold that path.
    ''' </summary>
    Private Sub Dialog_Interface_jalrinia_concet_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' mise à niveau afficher logo
        Afficher_Logo()

        'affiche path MODEL


        Dim Fichier_INI As New Class_Fichier_Ini

        Dim Str_Path_model_DWG_encours As String = ""
        ' Facon XML.
        Str_Path_model_DWG_encours = Fichier_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "MON-MODEL-LIGHT")



        Label_mon_fichier_DWG.Text = Str_Path_model_DWG_encours
        Label_mon_fichier_DWG.Tag = Str_Path_model_DWG_encours

    End Sub

    ''' <summary>
    ''' Writes the default logo path from Class_Logiciel_DRANERO_Brasanix into the SOCIETE /
    ''' INFO-LOGO setting.
    ''' </summary>
    Private Sub Effacer_Logo()
        Dim Fichier_INI As New Class_Fichier_Ini
        Dim CLASS_logiciel As New Class_Logiciel_DRANERO_Brasanix
        Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", CLASS_logiciel.Path_Logo_Modele_DRANERO)

    End Sub

    Private Sub Afficher_Logo()
        Dim Fichier_INI As New Class_Fichier_Ini
        Try
        Catch
            Effacer_Logo()
        End Try

    End Sub

    ''' <summary>
    ''' Runs the batch, then shows the end message even when GENERER_SCHEMA stopped early.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'GENERER LES SCHEMA
        GENERER_SCHEMA()
        MsgBox("FIN DU TRAITEMENT")
    End Sub

    Private Sub ToolStripButton_Tailes_colonne_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Tailes_colonne.Click
        ' Tailes les colonnes suivant la fenetre
        DataGridView_Liste_fichier_excel.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Stores the chosen image as the INFO-LOGO setting.
    ''' </summary>
    Private Sub Button_ouvrir_Click(sender As Object, e As EventArgs)
        If OpenFileDialog_JPG.ShowDialog <> DialogResult.OK Then Exit Sub
        Dim Fichier_INI As New Class_Fichier_Ini
        Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", OpenFileDialog_JPG.FileName)
        Afficher_Logo()

    End Sub

    Private Sub Button_supprimer_Click(sender As Object, e As EventArgs)
        ' Asks for confirmation before resetting the logo setting to the default.
        If MsgBox(My.Resources.Etes_vous_sur_de_vouloir_suppr, MsgBoxStyle.OkCancel, "Effacer Logo") = MsgBoxResult.Ok Then
            Effacer_Logo()
            Afficher_Logo()
        End If

    End Sub

    ''' <summary>
    ''' Hides the drop hint panel as soon as the pointer reaches the list, one of its cells or the
    ''' panel itself.
    ''' </summary>
    Private Sub DataGridView_Liste_fichier_excel_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView_Liste_fichier_excel.MouseEnter
        Panel_déposer.Visible = False
    End Sub

    Private Sub DataGridView_Liste_fichier_excel_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Liste_fichier_excel.CellMouseEnter
        Panel_déposer.Visible = False
    End Sub

    Private Sub Panel_déposer_MouseEnter(sender As Object, e As EventArgs) Handles Panel_déposer.MouseEnter
        Panel_déposer.Visible = False
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' Opens the model DWG named in the label, but only if the file exists.
        If IO.File.Exists(Label_mon_fichier_DWG.Text) Then
            Process.Start(Label_mon_fichier_DWG.Text)
        Else
            MsgBox("Fichier inexistant", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Saves the chosen model path and sets UNIFILAIRE to True, swallowing any write error. The
    ''' label is then reloaded from the settings file, so it shows what the file holds after the
    ''' save.
    ''' </summary>
    Private Sub Button_definir_path_Click(sender As Object, e As EventArgs) Handles Button_definir_path.Click
        ' Ouvrir explorer
        If OpenFileDialog_DWG.ShowDialog <> DialogResult.OK Then Exit Sub
        Label_mon_fichier_DWG.Text = OpenFileDialog_DWG.FileName
        Label_mon_fichier_DWG.Tag = OpenFileDialog_DWG.FileName

        ' enregistre Fichier DWG MODEL
        Dim Fichier_INI As New Class_Fichier_Ini

        Try
            Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "MON-MODEL-LIGHT", Label_mon_fichier_DWG.Text)
            Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE", True)
        Catch
        End Try


        Dim CLASS_fichier_INI_R As New Class_Fichier_Ini

        Dim Str_Path_model_DWG_encours As String = ""
        ' Facon XML.
        Str_Path_model_DWG_encours = CLASS_fichier_INI_R.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "MON-MODEL-LIGHT")


        Label_mon_fichier_DWG.Text = Str_Path_model_DWG_encours
        Label_mon_fichier_DWG.Tag = Str_Path_model_DWG_encours

        MsgBox("Merci de remédammarer l'application pour prendre en compte les modifications", MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Resets the model path to the default DWG from Class_Logiciel_DRANERO_Brasanix, then reloads
    ''' the label from the settings file, as Button_definir_path_Click does.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' reinitialiser
        Dim Fichier_INI As New Class_Fichier_Ini
        Dim CLASS_logiciel_DRANERO As New Class_Logiciel_DRANERO_Brasanix
        Try
            Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "MON-MODEL-LIGHT", CLASS_logiciel_DRANERO.Path_Schema_Elec_SAVE_DRANERO_DWG_EXCEL)
            Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE", True)
        Catch
        End Try


        Dim CLASS_fichier_INI_R As New Class_Fichier_Ini
        Dim Str_Path_model_DWG_encours As String = ""
        Str_Path_model_DWG_encours = CLASS_fichier_INI_R.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "MON-MODEL-LIGHT")
        Label_mon_fichier_DWG.Text = Str_Path_model_DWG_encours
        Label_mon_fichier_DWG.Tag = Str_Path_model_DWG_encours
        MsgBox("Merci de remédammarer l'application pour prendre en compte les modifications", MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Adds each selected path through Ajouter_fichier as it is, without the extension or "._"
    ''' checks used for dropped files.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' loading element
        If OpenFileDialog_Excel_XLSX.ShowDialog <> DialogResult.OK Then Exit Sub
        For i As Integer = 0 To OpenFileDialog_Excel_XLSX.FileNames.Count - 1
            ' Pour chaque nouveau fichier.

            Ajouter_fichier(OpenFileDialog_Excel_XLSX.FileNames(i))
        Next

    End Sub
End Class
