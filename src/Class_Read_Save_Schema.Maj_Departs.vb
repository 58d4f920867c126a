' Keeps the feeder ("départ") blocks of an electrical schematic drawing in step with a
' DataGridView of feeders, and fills that grid from a list of drawing elements. Option Compare
' Text makes every string comparison below case-insensitive, so column names and cell values match
' regardless of case. The update method branches on the edited column's name and writes to one
' block per branch, found through the handle stored in the row's matching HANDLE_* column. For
' each block call it opens and disposes a short-lived instance of this class. The insert routines
' fill those handles and names into a row and then read the block's attributes back, so the grid
' cells are the state both halves share.
Option Compare Text
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

#Region "Update des propriétés"
    ''' <summary>
    ''' Dispatches a single cell edit to the block it belongs to. Name and label columns only
    ''' rewrite attributes (…_Save_Attribut). Component columns rebuild the block (…_Modification),
    ''' and only when the row has a TYPE_PROTECTION. Without a type, a value typed in a component
    ''' column is refused: a message is shown and the cell is emptied. Because of Option Compare
    ''' Text, "nom_depart" selects the same branch as "NOM_DEPART". DIFFERENTIEL runs its own branch
    ''' first and then the extra step at the end of the method.
    ''' </summary>
    Public Sub DataGridView_Départs_Mise_a_jour_valeur(ByRef db As Database, ByRef DataGridView_Départs As DataGridView, ByVal Int_row As Integer, ByVal Str_nom_colonne As String, ByVal Bool_inserer_depart_type As Boolean, ByVal Bool_afficher_message As Boolean)
        'Gestion bloc depart
        If Str_nom_colonne = "NOM_DEPART" Or Str_nom_colonne = "DESCRIPTION" Or Str_nom_colonne = "TYPE_CABLE" Or
                    Str_nom_colonne = "CABLE" Or Str_nom_colonne = "PUISSANCE" Or Str_nom_colonne = "LONGUEUR" Or Str_nom_colonne = "COMMENTAIRE" Then

            'Mise a jour le blocs  depart
            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                ' Text columns of the feeder itself only rewrite attributes on the existing feeder
                ' block named by HANDLE_DEPART; no block is replaced.
                Call ClassInstance_Read_Save_Schema.Bloc_Depart_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_DEPART", Int_row).Value)
            End Using

            'Gestion bloc prptection
        ElseIf Str_nom_colonne = "REPERE" Or Str_nom_colonne = "INTENSITE" Or Str_nom_colonne = "TYPE" Or
                    Str_nom_colonne = "TYPE_2" Or Str_nom_colonne = "TYPE_3" Or
                    Str_nom_colonne = "DIFFERENTIEL" Then

            'Mise a jour le bloc protection
            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                ' DIFFERENTIEL lands here too, so the protection attributes are saved before the
                ' protection name swap further down.
                Call ClassInstance_Read_Save_Schema.Bloc_PROTECTION_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_PROTECTION", Int_row).Value)
            End Using

            'Bloc RAC_AMONT
        ElseIf Str_nom_colonne = "AMONT_RAC" Then
            ' AMONT_RAC is only applied when the row already has a protection type; otherwise the
            ' typed value is rejected.
            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                ' VB string comparison treats a Nothing cell as "", so an empty or never-set
                ' TYPE_PROTECTION both count as missing.
                If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value <> "" Then
                    'Modification du bloc Bloc_RAC_AMONT
                    Call ClassInstance_Read_Save_Schema.Bloc_RAC_AMONT_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_AMONT_RAC", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                Else
                    ' Only a non-empty entry is warned about and cleared; blanking the cell
                    ' without a type shows no message.
                    If DataGridView_Départs(Str_nom_colonne, Int_row).Value <> "" Then
                        ' Clearing the cell after the message stops the grid from showing an
                        ' upstream link for which no block was modified.
                        MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                        DataGridView_Départs(Str_nom_colonne, Int_row).Value = ""
                    End If
                End If
            End Using

            'Permet de recuperer le nom
        ElseIf Str_nom_colonne = "TYPE_PROTECTION" Then

            'Permet d'ajouter un depart de type par default si le type est modifier
            If Bool_inserer_depart_type = True Then

                'Si le nom du conducteur est saisie et que le type_protection est modifier alors on ajoute le default
                If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value <> "" Then
                    ' Defaults are applied only when all four dependent columns are empty, so a
                    ' row where the user already chose any of them keeps those choices untouched.
                    If DataGridView_Départs("PROTECTION", Int_row).Value = "" Then
                        If DataGridView_Départs("RACCORDEMENT", Int_row).Value = "" Then
                            If DataGridView_Départs("APRES_PROT", Int_row).Value = "" Then
                                If DataGridView_Départs("AMONT_RAC", Int_row).Value = "" Then
                                    ' Example: setting TYPE_PROTECTION to T on a blank row gives
                                    ' PROTECTION "Disjoncteur", RACCORDEMENT = Str_nom_borne(T),
                                    ' APRES_PROT "Aucun" and AMONT_RAC "Sur JDB Aval". The rebuild
                                    ' steps below then pick up all four.
                                    DataGridView_Départs("PROTECTION", Int_row).Value = "Disjoncteur"
                                    Using Instance = New Class_Read_Save_Schema
                                        DataGridView_Départs("RACCORDEMENT", Int_row).Value = Instance.Str_nom_borne(DataGridView_Départs("TYPE_PROTECTION", Int_row).Value)
                                    End Using
                                    DataGridView_Départs("APRES_PROT", Int_row).Value = "Aucun"
                                    DataGridView_Départs("AMONT_RAC", Int_row).Value = "Sur JDB Aval"
                                End If
                            End If
                        End If
                    End If
                End If
            End If


            'Gestion bloc conducteur
            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                ' The conductor block is only managed in unifilaire mode. In the other mode,
                ' TYPE_PROTECTION is filled by the insert routines from other blocks instead.
                If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                    If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value <> Nothing Then
                        'Modifier le bloc conducteur
                        Call ClassInstance_Read_Save_Schema.Bloc_CONDUCTEURS_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_CONDUCTEUR", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                    Else
                        'Suppremier les block
                        Using Instance = New Class_Insertion_Modification_Schema
                            ' The origin point is only passed because the delete routine requires
                            ' a point argument; the same instance is passed to every call.
                            Dim P As Point3d = New Point3d(0, 0, 0)
                            ' With the type removed, all six blocks of the feeder's chain are
                            ' deleted by their stored handles: conductor, protection, accessory,
                            ' after-protection, connection and upstream link.
                            Call Instance.Suppresion_Schema_Elec_Bloc(db, DataGridView_Départs("HANDLE_CONDUCTEUR", Int_row).Value, P)
                            Call Instance.Suppresion_Schema_Elec_Bloc(db, DataGridView_Départs("HANDLE_PROTECTION", Int_row).Value, P)
                            Call Instance.Suppresion_Schema_Elec_Bloc(db, DataGridView_Départs("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value, P)
                            Call Instance.Suppresion_Schema_Elec_Bloc(db, DataGridView_Départs("HANDLE_APRES_PROT", Int_row).Value, P)
                            Call Instance.Suppresion_Schema_Elec_Bloc(db, DataGridView_Départs("HANDLE_RACCORDEMENT", Int_row).Value, P)
                            Call Instance.Suppresion_Schema_Elec_Bloc(db, DataGridView_Départs("HANDLE_AMONT_RAC", Int_row).Value, P)

                            ' Emptying the name columns here makes every "<> """ test below false,
                            ' so no rebuild is attempted on blocks that were just deleted.
                            DataGridView_Départs("PROTECTION", Int_row).Value = ""
                            DataGridView_Départs("RACCORDEMENT", Int_row).Value = ""
                            DataGridView_Départs("APRES_PROT", Int_row).Value = ""
                            DataGridView_Départs("ACCESSOIRE_PROTECTION", Int_row).Value = ""
                            DataGridView_Départs("AMONT_RAC", Int_row).Value = ""

                        End Using
                    End If
                End If

                'Modifier le bloc protection
                If DataGridView_Départs("PROTECTION", Int_row).Value <> "" Then
                    ' Each dependent block is rebuilt only when its name column holds a value.
                    ' After the defaults above, that means four rebuilds; the accessory is rebuilt
                    ' only if the user had set one.
                    Call ClassInstance_Read_Save_Schema.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_PROTECTION", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                End If

                'Modifié le bloc Bloc_RACCORDEMENT
                If DataGridView_Départs("RACCORDEMENT", Int_row).Value <> "" Then
                    ' The connection block is rebuilt from the row, which may now hold the
                    ' terminal name derived from the new protection type.
                    Call ClassInstance_Read_Save_Schema.Bloc_Raccordement_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_RACCORDEMENT", Int_row).Value)
                End If

                'Modifié le bloc Bloc_APRES_PROT
                If DataGridView_Départs("APRES_PROT", Int_row).Value <> "" Then
                    Call ClassInstance_Read_Save_Schema.Bloc_APRES_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_APRES_PROT", Int_row).Value)
                End If

                'Bloc Bloc_ACCESSOIRE_PROTECTION
                If DataGridView_Départs("ACCESSOIRE_PROTECTION", Int_row).Value <> "" Then
                    ' The accessory block has no default, so it is only rebuilt here when the row
                    ' already named one.
                    Call ClassInstance_Read_Save_Schema.Bloc_ACCESSOIRE_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                End If

                'Modifier le bloc Bloc_RAC_AMONT
                If DataGridView_Départs("AMONT_RAC", Int_row).Value <> "" Then
                    ' The upstream link is rebuilt last in the chain, after the blocks it follows.
                    Call ClassInstance_Read_Save_Schema.Bloc_RAC_AMONT_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_AMONT_RAC", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                End If

                ' Outside unifilaire mode, the deletion path above does not run. This step still
                ' empties the component names when the type is cleared, so the row never lists
                ' components for a feeder without a type.
                If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value = "" Then
                    DataGridView_Départs("PROTECTION", Int_row).Value = ""
                    DataGridView_Départs("RACCORDEMENT", Int_row).Value = ""
                    DataGridView_Départs("APRES_PROT", Int_row).Value = ""
                    DataGridView_Départs("ACCESSOIRE_PROTECTION", Int_row).Value = ""
                    DataGridView_Départs("AMONT_RAC", Int_row).Value = ""
                End If
            End Using

        ElseIf Str_nom_colonne = "PROTECTION" Then

            'Modifié le bloc Bloc_PROTECTION
            If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value <> "" Then
                ' Changing the protection name rebuilds the protection block in feeder mode, as
                ' long as the row has a type.
                Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                    Call ClassInstance_Read_Save_Schema.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_PROTECTION", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                End Using
            Else
                If DataGridView_Départs(Str_nom_colonne, Int_row).Value <> "" Then
                    ' The message appears only when Bool_afficher_message is False. The cell is
                    ' emptied in both cases, so callers passing True get a silent reset.
                    If Bool_afficher_message = False Then
                        MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                    End If
                    DataGridView_Départs(Str_nom_colonne, Int_row).Value = ""
                End If
            End If

        ElseIf Str_nom_colonne = "ACCESSOIRE_PROTECTION" Then

            'Mise a jour le bloc Bloc_ACCESSOIRE_PROTECTION
            If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value <> "" Then
                ' Accessory changes follow the same rule: rebuild with a type, otherwise warn and
                ' clear.
                Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                    Call ClassInstance_Read_Save_Schema.Bloc_ACCESSOIRE_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                End Using
            Else
                If DataGridView_Départs(Str_nom_colonne, Int_row).Value <> "" Then
                    MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                    DataGridView_Départs(Str_nom_colonne, Int_row).Value = ""
                End If
            End If
        ElseIf Str_nom_colonne = "REPERE_ACCESSOIRE_PROTECTION" Then

            'Save_Attribut du bloc Bloc_ACCESSOIRE_PROTECTION
            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                ' The accessory label is only an attribute, so it is saved on the existing block
                ' without rebuilding it.
                Call ClassInstance_Read_Save_Schema.Bloc_ACCESSOIRE_PROTECTION_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value)
            End Using
        ElseIf Str_nom_colonne = "APRES_PROT" Then


            'Modifier le bloc Bloc_APRES_PROTECTION
            If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value <> "" Then
                ' The after-protection block is rebuilt from the row when a type exists.
                Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                    Call ClassInstance_Read_Save_Schema.Bloc_APRES_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_APRES_PROT", Int_row).Value)
                End Using
            Else
                If DataGridView_Départs(Str_nom_colonne, Int_row).Value <> "" Then
                    MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                    DataGridView_Départs(Str_nom_colonne, Int_row).Value = ""
                End If
            End If
        ElseIf Str_nom_colonne = "REPERE_APRES_PROT" Then

            'Save_Attribut du bloc Bloc_APRES_PROTECTION
            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema

                ' The after-protection label is written as an attribute only.
                Call ClassInstance_Read_Save_Schema.Bloc_APRES_PROT_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_APRES_PROT", Int_row).Value)
            End Using
        ElseIf Str_nom_colonne = "RACCORDEMENT" Then

            'Bloc_RACCORDEMENT_Modification
            If DataGridView_Départs("TYPE_PROTECTION", Int_row).Value <> "" Then
                ' The connection block is rebuilt from the row when a type exists, otherwise the
                ' entry is rejected.
                Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                    Call ClassInstance_Read_Save_Schema.Bloc_Raccordement_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_RACCORDEMENT", Int_row).Value)
                End Using
            Else
                If DataGridView_Départs(Str_nom_colonne, Int_row).Value <> "" Then
                    MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                    DataGridView_Départs(Str_nom_colonne, Int_row).Value = ""
                End If
            End If
        ElseIf Str_nom_colonne = "REPERE_RACCORDEMENT" Then

            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                ' The connection label is saved as an attribute on the existing connection block.
                Call ClassInstance_Read_Save_Schema.Bloc_RACCORDEMENT_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_RACCORDEMENT", Int_row).Value)
            End Using
        ElseIf Str_nom_colonne = "Column_Nom_bornier" Then

            'Column_Nom_bornier
            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                ' The terminal-block name is stored on the connection block, so it takes the same
                ' attribute save as REPERE_RACCORDEMENT.
                Call ClassInstance_Read_Save_Schema.Bloc_RACCORDEMENT_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_RACCORDEMENT", Int_row).Value)
            End Using

            'Traitement 
            'Si une protection differentiel a été inserer, on insere jdb dif et prot dif
        End If
        ' This is a separate If, so it runs after the DIFFERENTIEL branch above has saved the
        ' protection attributes. It then swaps the protection model to match the differential
        ' setting.
        If Str_nom_colonne = "DIFFERENTIEL" Then
            ' Any exception from the lookup or the rebuild is swallowed and the method returns
            ' normally. A cell change made before the failure stays in the grid.
            Try

                'Modification_PROT_DIF
                'Modifier le nom de la protection diffentiel si pas de nom sur le deuxieme bloc
                If DataGridView_Départs("DIFFERENTIEL", Int_row).Value <> "" Then
                    If DataGridView_Départs("PROTECTION", Int_row).Value <> Nothing Then
                        ' Looks up, within the PROTECTION column, the counterpart name that
                        ' includes a differential. An empty result means no counterpart, and then
                        ' neither the cell nor the block is changed.
                        Dim Str_Resultat As String = Rechercher_valeur_avec_differentiel(DataGridView_Départs("PROTECTION", Int_row).Value, DataGridView_Départs.Columns("PROTECTION"))
                        If Str_Resultat <> "" Then
                            'Mise a jour du datagridview
                            DataGridView_Départs("PROTECTION", Int_row).Value = Str_Resultat
                            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                                Call ClassInstance_Read_Save_Schema.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_PROTECTION", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                            End Using
                        End If
                    End If

                Else
                    'Modifier le nom de la protection diffentiel si pas de nom sur le deuxieme bloc
                    If DataGridView_Départs("PROTECTION", Int_row).Value <> Nothing Then
                        ' This is the reverse lookup for when the differential is cleared. The
                        ' name and the block change only when a non-empty counterpart is returned.
                        Dim Str_Resultat As String = Rechercher_valeur_sans_differentiel(DataGridView_Départs("PROTECTION", Int_row).Value, DataGridView_Départs.Columns("PROTECTION"))
                        If Str_Resultat <> "" Then
                            'Mise a jour du datagridview
                            DataGridView_Départs("PROTECTION", Int_row).Value = Str_Resultat
                            Using ClassInstance_Read_Save_Schema As New Class_Read_Save_Schema
                                Call ClassInstance_Read_Save_Schema.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs("HANDLE_PROTECTION", Int_row).Value, Class_Read_Save_Schema.Type_modif_Protection.Depart)
                            End Using
                        End If
                    End If
                End If

            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

#Region "INSERT BLOC"
    ''' <summary>
    ''' Fills the connection part of the last grid row from element i of the element list. It stores
    ''' the block handle and the displayed name, and in non-unifilaire mode can supply the
    ''' protection type. It then reads the block's remaining attributes into the row.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_RACCORDEMENT(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer)
        ' Any failing statement is skipped and execution continues with the next one. A missing
        ' column or an empty source cell therefore leaves that cell unchanged instead of stopping
        ' the insert.
        On Error Resume Next
        Using ClassInstance_BD_Schema As New Class_BD_Schema

            ' Always targets the last row, so the caller must add the feeder's row before calling.
            ' With an empty grid nothing is written.
            Dim Int_row As Integer = DataGridView_Departs.RowCount - 1
            If Int_row < 0 Then
                Exit Sub
            End If
            DataGridView_Departs("HANDLE_RACCORDEMENT", Int_row).Value = My_DataGridView_Liste_Element("Column_HANDEL", i).Value
            Dim Str_visibiliter As String = My_DataGridView_Liste_Element("Column_VISIBLITE", i).Value
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
                ' In non-unifilaire mode, only the text before the first "#" is kept. Example: "A
                ' B # C" splits to "A B ", and the trailing space is dropped to give "A B". Only
                ' one trailing space is removed.
                If Str_visibiliter.Contains("#") Then
                    Dim Split_str_visibiliter() As String = Str_visibiliter.Split("#")

                    Str_visibiliter = Split_str_visibiliter(0)
                    If Str_visibiliter(Str_visibiliter.Length - 1) = " " Then
                        Str_visibiliter = Str_visibiliter.Substring(0, Str_visibiliter.Length - 1)
                    End If
                End If
            End If
            ' The unifilaire mode keeps the visibility text whole, including any "#" part.
            DataGridView_Departs("RACCORDEMENT", Int_row).Value = Str_visibiliter

            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
                ' The protection type is derived from the element name only when the row has none
                ' yet, so a type set by an earlier insert is not overwritten.
                If DataGridView_Departs("TYPE_PROTECTION", Int_row).Value = Nothing Then
                    DataGridView_Departs("TYPE_PROTECTION", Int_row).Value = ClassInstance_BD_Schema.Str_Retourne_type_protection(My_DataGridView_Liste_Element("Column_Nom", i).Value)
                End If
            End If
            'Les variables en prametres sont inserer dans le datagrid,
            'les autres sont calculer dans cette procedure
            Bloc_RACCORDEMENT_Read_Attribut(db, DataGridView_Departs, Int_row, DataGridView_Departs("HANDLE_RACCORDEMENT", Int_row).Value)
        End Using
    End Sub

    ''' <summary>
    ''' Fills the busbar-accessory part of a row from element i and reads its attributes back.
    ''' Int_row_optionnal lets a caller target an existing row; -1 means the last row.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_JDB_ACCESSOIRE(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer, Optional ByVal Int_row_optionnal As Integer = -1)
        On Error Resume Next
        Using ClassInstance_BD_Schema As New Class_BD_Schema

            Dim Int_row As Integer = DataGridView_Departs.RowCount - 1
            If Int_row < 0 Then
                Exit Sub
            End If
            'Trouvant si c'est une confirm distributeur (Valeur par defaut
            If Int_row_optionnal <> -1 Then
                ' An explicit row replaces the last-row default. It is used after the empty-grid
                ' check, so that check only covers the default case.
                Int_row = Int_row_optionnal
            End If
            ' The handle is stored first because the attribute read at the end locates the block
            ' through this cell.
            DataGridView_Departs("HANDLE_APRES_JDB", Int_row).Value = My_DataGridView_Liste_Element("Column_HANDEL", i).Value
            'Insert le nom dans le datagridview
            DataGridView_Departs("Column_Acc_JDB", Int_row).Value = My_DataGridView_Liste_Element("Column_VISIBLITE", i).Value

            'Check if value of protection exist in datagrid for UNIFILAIRE
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
                ' As for the connection, the type is only filled outside unifilaire mode and only
                ' when the row has none yet.
                If DataGridView_Departs("TYPE_PROTECTION", Int_row).Value = Nothing Then
                    DataGridView_Departs("TYPE_PROTECTION", Int_row).Value = ClassInstance_BD_Schema.Str_Retourne_type_protection(My_DataGridView_Liste_Element("Column_Nom", i).Value)
                End If
            End If
            'Les variables en prametres sont inserer dans le datagrid,
            'les autres sont calculer dans cette procedure
            Bloc_JDB_ACCESSOIRE_Read_Attribut(db, DataGridView_Departs, Int_row, DataGridView_Departs("HANDLE_APRES_JDB", Int_row).Value)
        End Using


    End Sub

    ''' <summary>
    ''' Used only in unifilaire mode. The conductor's visibility name becomes TYPE_PROTECTION and
    ''' overwrites any value already there. The other insert routines fill the type only in the
    ''' other mode, so the two modes never both write it.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_JDB_CONDUCTEURS(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer, Optional ByVal Int_row_optionnal As Integer = -1)
        'Le jeu de barre est juste pour insérer le repére le jdb df, prendre le nom du jdb
        'et dsimension pour chercher le fromat ou le nb de poles
        'Pour trouver le fromat, trouver le dimetre du jeu de barre dans dimension.
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
            ' Error skipping starts here, inside the mode check, and stays in effect for the rest
            ' of the procedure.
            On Error Resume Next
            Using ClassInstance_BD_Schema As New Class_BD_Schema
                Dim Int_row As Integer = DataGridView_Departs.RowCount - 1
                If Int_row < 0 Then
                    Exit Sub
                End If
                'Trouvant si c'est une confirm distributeur (Valeur par defaut
                If Int_row_optionnal <> -1 Then
                    Int_row = Int_row_optionnal
                End If
                DataGridView_Departs("HANDLE_CONDUCTEUR", Int_row).Value = My_DataGridView_Liste_Element("Column_HANDEL", i).Value
                ' In unifilaire mode, the type the update method checks is the conductor's
                ' visibility name. Clearing it later triggers the deletion of the whole chain in
                ' the update method.
                DataGridView_Departs("TYPE_PROTECTION", Int_row).Value = My_DataGridView_Liste_Element("Column_VISIBLITE", i).Value

            End Using
        End If
    End Sub
#End Region


End Class
