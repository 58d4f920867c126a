' Rebuilds the electrical-schema blocks of one departure row in a Teigha drawing database, cleans
' up grid text for calculation notes, and keeps an undo history of grid cell edits. Each
' Bloc_*_Modification method follows the same path. It deletes the block named by a handle and
' reuses that block's position, or computes a fallback position from the departure when there is
' none. It then picks a block name and visibility value from the row's cells, inserts the block
' and writes the new handle back into the grid so the next change can find it. Option Compare Text
' makes every = and <> on strings case-insensitive, and it makes a comparison with Nothing also
' true for "".
Option Compare Text

Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry

Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

    ''' <summary>
    ''' Selects which fallback position the Bloc_*_Modification methods compute when the deleted
    ''' block leaves no position: Depart uses the departure's own insertion points, while JDB_Haut,
    ''' JDB_Milieu and JDB_Bas choose the high, middle or low placement.
    ''' </summary>
    Enum Type_modif_Protection
        Depart = 0
        JDB_Haut = 1
        JDB_Milieu = 2
        JDB_Bas = 3
    End Enum

    Enum Type_JDB
        Amont = 0
        Aval = 1
    End Enum
    Enum Type_modif_JDB
        Amont = 0
        Aval = 1
    End Enum

    ''' <summary>
    ''' Passed to the column lock/unlock helper; Bloc_JDB_Modification calls it first with
    ''' AVAL_PROTECTION and then with PROTECTION.
    ''' </summary>
    Enum Type_PTS_BLOCS_JDB
        PROTECTION = 0
        AVAL_PROTECTION = 1
        FILS = 2
        ATTRIBUT = 3
    End Enum


    ''' <summary>
    ''' Replaces the upstream connection block of row Int_Row. Str_Handle names the block to delete,
    ''' and the new handle ends up in the HANDLE_AMONT_RAC cell of the same row.
    ''' </summary>
    Public Sub Bloc_RAC_AMONT_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Type_de_modif As Type_modif_Protection)



        'SUPPRESSION DE L'ANCIEN BLOC
        Dim Pt_bas_JDB As New Point3d(0, 0, 0)
        Dim oClass_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
        ' The check below relies on the deletion call leaving the old block's position in
        ' Pt_bas_JDB; an X still equal to 0 is read as "no previous block".
        oClass_Insertion_Modification_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Pt_bas_JDB)

        'si exite pas
        If Pt_bas_JDB.Coordinate(0) = 0 Then
            ' Only Depart gets a fallback here; for the JDB values the point stays at the origin
            ' and the insertion below still uses it.
            If Type_de_modif = Type_modif_Protection.Depart Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_JDB = my_class_BD_Schema.Point_3D_Insertion_Raccordement_AMONT_DEPART(db, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value)
                End Using
            End If
        End If

        'INSERTION DU NOUVEAU BLOC
        Using My_class_BD_Schema As New Class_BD_Schema
            ' The block name depends on both TYPE_PROTECTION and AMONT_RAC. An empty name skips
            ' the insertion, and HANDLE_AMONT_RAC then keeps its previous text.
            Dim Str_bloc_raccordement = My_class_BD_Schema.Str_Nom_bloc_RAC_AMONT(DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs("AMONT_RAC", Int_Row).Value)
            If Not Str_bloc_raccordement = "" Then
                Using oClass_Insertion_Modification_Schema1 As New Class_Insertion_Modification_Schema
                    Dim Handle As String = ""
                    ' AMONT_RAC is also passed as the visibility value, and no color index is
                    ' given. Handle receives the new block's handle so that the next modification
                    ' of this row can delete it.
                    oClass_Insertion_Modification_Schema1.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, Str_bloc_raccordement, Pt_bas_JDB, Handle, "", DataGridView_Departs("AMONT_RAC", Int_Row).Value, False, 0)
                    DataGridView_Departs("HANDLE_AMONT_RAC", Int_Row).Value = Handle
                End Using
            End If
        End Using


    End Sub


    ''' <summary>
    ''' Replaces the JDB block of row Int_Row. It also pushes the attribute grid onto the new block,
    ''' re-reads the attributes into DataGridView_aTTRIBUTS and saves them, so both grids end in
    ''' step with the drawing.
    ''' </summary>
    Public Sub Bloc_JDB_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByRef DataGridView_aTTRIBUTS As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Str_Niveau As String, ByVal Type_de_modif As Type_modif_Protection)



        'SUPPRESSION DE L'ANCIEN BLOC
        Dim Pt_bas_JDB As New Point3d(0, 0, 0)
        Dim my_class_Attributs As New Class_Attributs
        Dim oClass_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
        oClass_Insertion_Modification_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Pt_bas_JDB)

        'si exite pas
        If Pt_bas_JDB.Coordinate(0) = 0 Then
            ' Each JDB position has its own fallback point, all computed from HANDLE_DEPART.
            ' Depart has no fallback in this method.
            If Type_de_modif = Type_modif_Protection.JDB_Bas Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_JDB = my_class_BD_Schema.Point_3D_Insertion_JDB_POSITION_BAS(db, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Haut Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_JDB = my_class_BD_Schema.Point_3D_Insertion_JDB_POSITION_HAUT(db, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Milieu Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_JDB = my_class_BD_Schema.Point_3D_Insertion_JDB_POSITION_MILIEU(db, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value)
                End Using
            End If
        End If

        'CALQUE
        Dim texte_combobox_couleur As String = DataGridView_Departs("Column_Couleur", Int_Row).Value
        Dim Color_Index As String = ""
        Const Passage_de_Couleur_Index = 1

        ' Under Option Compare Text this test is already true for "", so both the Nothing case and
        ' the empty case give an empty color index.
        If texte_combobox_couleur = Nothing Then
            Color_Index = ""
        Else
            If texte_combobox_couleur = "" Then
                Color_Index = ""
            Else
                ' The constant is always 1, so any non-empty text goes through Color_Index. For
                ' example, "Rouge" gives "1", and an unknown name gives "256".
                If Passage_de_Couleur_Index = 1 Then Color_Index = Me.Color_Index(texte_combobox_couleur)

            End If
        End If

        'INSERTION DU NOUVEAU BLOC
        Using My_class_BD_Schema As New Class_BD_Schema
            Dim Type_PROTECTION As String = DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value
            Dim Str_JDB As String = DataGridView_Departs("Column_Type_JDB", Int_Row).Value
            ' The block name comes from the protection type and the chosen position. The
            ' visibility value comes separately from Column_Type_JDB.
            Dim Str_bloc_JDB As String = My_class_BD_Schema.Fonction_Str_Nom_bloc_JDB(DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, Type_de_modif)
            ' A JDB block is inserted when a protection type is set or when the unifilar option on
            ' the parameters form is checked. Or evaluates both operands, and under text
            ' comparison an empty type counts as Nothing.
            If Type_PROTECTION <> Nothing Or Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked Then

                If Not Str_JDB = "" Then
                    Using oClass_Insertion_Modification_Schema1 As New Class_Insertion_Modification_Schema
                        Dim Handle As String = ""
                        oClass_Insertion_Modification_Schema1.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, Str_bloc_JDB, Pt_bas_JDB, Handle, Color_Index, Str_JDB, False, 0)
                        DataGridView_Departs("HANDLE_JDB", Int_Row).Value = Handle
                        ' Every row of the attribute grid is written to the new block by handle.
                        ' The attribute name comes from Column_attributs and the value from
                        ' Column_Valeur, using the form's database rather than the db argument.
                        For i = 0 To DataGridView_aTTRIBUTS.Rows.Count - 1
                            my_class_Attributs.Bloc_Modification_ATTRIBUTS(Form_Schema_Elec.db, Handle, DataGridView_aTTRIBUTS.Item("Column_attributs", i).Value, DataGridView_aTTRIBUTS.Item("Column_Valeur", i).Value)
                        Next
                    End Using
                End If
            Else
                ' With no protection type and the option unchecked, the JDB type cell is emptied,
                ' so the row shows no JDB.
                DataGridView_Departs("Column_Type_JDB", Int_Row).Value = ""
            End If

            ' The helper is called for the downstream-protection points first and then for the
            ' protection points. Both calls use the JDB block name and type just chosen.
            My_class_BD_Schema.Datagridview_JDB_Figer_ou_liberer_colonne_disjocnteur_acc_JDB(DataGridView_Departs, Int_Row, Str_bloc_JDB, Str_JDB, Type_PTS_BLOCS_JDB.AVAL_PROTECTION)
            My_class_BD_Schema.Datagridview_JDB_Figer_ou_liberer_colonne_disjocnteur_acc_JDB(DataGridView_Departs, Int_Row, Str_bloc_JDB, Str_JDB, Type_PTS_BLOCS_JDB.PROTECTION)

        End Using
        ' Reads back from whatever handle HANDLE_JDB now holds, then stores the row's JDB
        ' attributes through a separate Class_Read_Save_Schema instance.
        my_class_Attributs.Recupere_les_attributs_JDB(Form_Schema_Elec.db, DataGridView_aTTRIBUTS, DataGridView_Departs("HANDLE_JDB", Int_Row).Value, DataGridView_Departs("Column_Type_JDB", Int_Row).Value)
        Using oread As New Class_Read_Save_Schema
            oread.Bloc_JDB_Save_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_JDB", Int_Row).Value)
        End Using

    End Sub

    ''' <summary>
    ''' Replaces the conductor block of row Int_Row. The block is always DRANERO_CONDUCTEURS, and
    ''' its visibility is the row's TYPE_PROTECTION text.
    ''' </summary>
    Public Sub Bloc_CONDUCTEURS_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Type_de_modif As Type_modif_Protection)


        'SUPPRESSION DE L'ANCIEN BLOC
        Dim Pt_bas_conducteur As New Point3d(0, 0, 0)
        Dim Str_Nom_conducteur As String = DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value

        Using oClass_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
            oClass_Insertion_Modification_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Pt_bas_conducteur)
        End Using
        'si exite pas
        If Pt_bas_conducteur.Coordinate(0) = 0 Then
            If Type_de_modif = Type_modif_Protection.Depart Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_conducteur = my_class_BD_Schema.Point_3D_Insertion_CONDUCTEURS_Depart(db, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value)
                End Using
            End If

            ' All three JDB positions use the same point calculation. Type_de_modif is passed
            ' through so that it can tell them apart, along with the row, protection type and
            ' level.
            If Type_de_modif = Type_modif_Protection.JDB_Bas Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_conducteur = my_class_BD_Schema.Point_3D_Insertion_CONDUCTEURS_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Haut Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_conducteur = my_class_BD_Schema.Point_3D_Insertion_CONDUCTEURS_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Milieu Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_conducteur = my_class_BD_Schema.Point_3D_Insertion_CONDUCTEURS_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            End If
        End If

        ' Insertion needs both coordinates non-zero. For example, a point at (0, 12) skips
        ' insertion and clears HANDLE_CONDUCTEUR, while (40, 12) inserts.
        If Not Pt_bas_conducteur.X = 0 And Not Pt_bas_conducteur.Y = 0 Then

            'INSERTION DU NOUVEAU BLOC
            Using My_class_BD_Schema As New Class_BD_Schema
                Dim Handle_Schema_Elec_Conducteur As String = ""
                ' The block is inserted with a final argument of 0 for a departure and 90 for any
                ' JDB position. The rest of the call is identical.
                If Type_de_modif = Type_modif_Protection.Depart Then
                    Using o_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
                        o_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, "DRANERO_CONDUCTEURS", Pt_bas_conducteur, Handle_Schema_Elec_Conducteur, "", Str_Nom_conducteur, False, 0)
                    End Using
                Else
                    Using o_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
                        o_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, "DRANERO_CONDUCTEURS", Pt_bas_conducteur, Handle_Schema_Elec_Conducteur, "", Str_Nom_conducteur, False, 90)
                    End Using
                End If

                DataGridView_Departs("HANDLE_CONDUCTEUR", Int_Row).Value = Handle_Schema_Elec_Conducteur

            End Using
        Else
            ' Clearing the handle keeps the grid from pointing at the block that was just deleted.
            DataGridView_Departs("HANDLE_CONDUCTEUR", Int_Row).Value = ""
        End If


    End Sub

    ''' <summary>
    ''' Replaces the protection block of row Int_Row, then saves its attributes. If no usable
    ''' position is found, the row's protection value and handle are both cleared.
    ''' </summary>
    Public Sub Bloc_PROTECTION_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Type_de_modif As Type_modif_Protection)



        'SUPPRESSION DE L'ANCIEN BLOC
        Dim Pt_bas_protection As New Point3d(0, 0, 0)
        Dim Str_Nom_protection As String = DataGridView_Departs("PROTECTION", Int_Row).Value
        ' When a differential is set (Nothing counts as empty under text comparison), the
        ' visibility name is looked up from the PROTECTION cell through the PROTECTION column.
        ' Otherwise the cell text is used as it stands.
        If Not DataGridView_Departs("DIFFERENTIEL", Int_Row).Value = "" Then
            Str_Nom_protection = Rechercher_valeur_avec_differentiel(DataGridView_Departs("PROTECTION", Int_Row).Value, DataGridView_Departs.Columns("PROTECTION"))
        End If
        Using oClass_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
            oClass_Insertion_Modification_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Pt_bas_protection)
        End Using
        'si exite pas
        If Pt_bas_protection.Coordinate(0) = 0 Then
            If Type_de_modif = Type_modif_Protection.Depart Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_protection = my_class_BD_Schema.Point_3D_Insertion_Protection_Depart(db, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value)
                End Using
            End If
            If Type_de_modif = Type_modif_Protection.JDB_Bas Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_protection = my_class_BD_Schema.Point_3D_Insertion_Protection_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Haut Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_protection = my_class_BD_Schema.Point_3D_Insertion_Protection_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Milieu Then
                Using my_class_BD_Schema As New Class_BD_Schema
                    Pt_bas_protection = my_class_BD_Schema.Point_3D_Insertion_Protection_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            End If
        End If

        ' Same rule as for conductors: the new block is inserted only when both X and Y are
        ' non-zero.
        If Not Pt_bas_protection.X = 0 And Not Pt_bas_protection.Y = 0 Then
            'INSERTION DU NOUVEAU BLOC
            Using My_class_BD_Schema As New Class_BD_Schema
                Dim TYPE_PROTECTION As String = DataGridView_Departs("TYPE_PROTECTION", Int_Row).Value
                Dim Differential As String = DataGridView_Departs("DIFFERENTIEL", Int_Row).Value
                Dim Str_bloc_protection = My_class_BD_Schema.Str_Nom_bloc_Protection(TYPE_PROTECTION)
                ' An empty protection name inserts nothing and leaves the PROTECTION and
                ' HANDLE_PROTECTION cells as they were.
                If Not Str_Nom_protection = "" Then
                    Dim Handle_Schema_Elec_protection As String = ""
                    Using o_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
                        o_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, Str_bloc_protection, Pt_bas_protection, Handle_Schema_Elec_protection, "", Str_Nom_protection, False, 0)
                    End Using
                    DataGridView_Departs("HANDLE_PROTECTION", Int_Row).Value = Handle_Schema_Elec_protection
                    ' After a successful insertion the PROTECTION cell is made editable again. The
                    ' attributes are then saved against the handle just stored.
                    DataGridView_Departs("PROTECTION", Int_Row).ReadOnly = False
                    Bloc_PROTECTION_Save_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs("HANDLE_PROTECTION", Int_Row).Value)
                End If
            End Using
        Else
            ' With no usable position, the protection choice and its handle are both emptied.
            DataGridView_Departs("PROTECTION", Int_Row).Value = ""
            DataGridView_Departs("HANDLE_PROTECTION", Int_Row).Value = ""
        End If

    End Sub


    ''' <summary>
    ''' Maps a French color name from the combo box to an AutoCAD Color Index string, where "256"
    ''' means by layer. Matching is case-insensitive under Option Compare Text, and any name not
    ''' listed falls back to "256".
    ''' </summary>
    Private Function Color_Index(ByVal Str_texte_combobox_couleur As String) As String
        Color_Index = "256"
        If Str_texte_combobox_couleur = "DuCalque" Then
            Color_Index = "256"
        ElseIf Str_texte_combobox_couleur = "Rouge" Then
            Color_Index = "1"
        ElseIf Str_texte_combobox_couleur = "Bleu" Then
            Color_Index = "5"
        ElseIf Str_texte_combobox_couleur = "Vert" Then
            Color_Index = "3"
        ElseIf Str_texte_combobox_couleur = "Cyan" Then
            Color_Index = "4"
        ElseIf Str_texte_combobox_couleur = "Magenta" Then
            Color_Index = "6"
        ElseIf Str_texte_combobox_couleur = "Jaune" Then
            Color_Index = "2"
        ElseIf Str_texte_combobox_couleur = "Marron" Then
            Color_Index = "34"
        ElseIf Str_texte_combobox_couleur = "Bleu foncé" Then
            Color_Index = "146"
        ElseIf Str_texte_combobox_couleur = "Vert/Marron" Then
            Color_Index = "55"
        ElseIf Str_texte_combobox_couleur = "Orange" Then
            Color_Index = "30"
        End If


        Return Color_Index

    End Function


End Class

'l'enfer des notes de calculs
Public Class Class_Schema_Note_calcul
    Implements IDisposable

    ' Pointer to an external unmanaged resource.
    Private handle As SafeHandle = New SafeFileHandle(IntPtr.Zero, True)
    ' Track whether Dispose has been called.
    Private disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Disposing releases the placeholder SafeFileHandle once. The disposed flag makes repeated
    ''' calls return immediately.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposed Then Return
        If disposing Then handle.Dispose()
        ' Free any other managed objects here.
        disposed = True
    End Sub

#Region "NOTE DE CALCUL"
    ''' <summary>
    ''' Classifies a departure description by substring, checked in order: "ECL" wins over "PRISE"
    ''' and "PC". For example, "Prise ECL hall" gives "Eclairage", "PC bureau" gives "PC", and
    ''' Nothing or no match gives "Divers".
    ''' </summary>
    Public Function Mise_en_forme_Note_de_calcul_Type_Départ(ByVal Str_description As String) As String

        If Str_description = Nothing Then
            Str_description = ""
        End If
        Dim Departs = "Divers"
        If Not InStr(Str_description.ToUpper, "ECL") = 0 Then
            Departs = "Eclairage"
        ElseIf Not InStr(Str_description.ToUpper, "PRISE") = 0 Then
            Departs = "PC"
        ElseIf Not InStr(Str_description.ToUpper, "PC") = 0 Then

            Departs = "PC"
        Else

        End If
        Return Departs

    End Function

    ''' <summary>
    ''' Turns a circuit type into a conductor formula. "Mono" and "Uni+Neutre" both give "P+N+PE",
    ''' and an unlisted type returns an empty string.
    ''' </summary>
    Public Function Mise_en_forme_Note_de_calcul_Type_CIRCUIT(ByVal Str_type_circuit As String) As String
        Dim Circuit As String = ""

        If Str_type_circuit = "Mono" Then
            Circuit = "P+N+PE"
        ElseIf Str_type_circuit = "Tétra" Then
            Circuit = "3P+N+PE"
        ElseIf Str_type_circuit = "Tri" Then
            Circuit = "3P+PE"
        ElseIf Str_type_circuit = "Uni+Neutre" Then
            Circuit = "P+N+PE"
        ElseIf Str_type_circuit = "Tri TNC-TNS" Then
            Circuit = "3P+PEN"
        Else

        End If

        Return Circuit

    End Function

    ''' <summary>
    ''' Chooses the cable label by substring, with "CR1" checked before "AR2V". Nothing, or "" under
    ''' text comparison, keeps the default "U1000R2V (90°C)".
    ''' </summary>
    Public Function Mise_en_forme_Note_de_calcul_Ro2v_ou_cr1(ByVal Str_type_cable As String) As String
        Dim Calcul_Cable As String = "U1000R2V (90°C)"


        If Not Str_type_cable = Nothing Then
            If Str_type_cable.ToUpper.Contains("CR1") Then
                Calcul_Cable = "CR1-C1 (90°C)"
            ElseIf Str_type_cable.ToUpper.Contains("AR2V") Then
                Calcul_Cable = "U1000AR2V (90°C)"
            Else

            End If
        Else

        End If
        Return Calcul_Cable
    End Function

    ''' <summary>
    ''' Returns "Al" when the cable text contains "AR2V" or "ALU", and "Cu" otherwise. For example,
    ''' "U1000AR2V 4x35" gives "Al".
    ''' </summary>
    Public Function Mise_en_forme_Note_de_calcul_Alu_ou_cuivre(ByVal Str_type_cable As String) As String
        Dim Calcul_Alu_ou_cuivre As String = "Cu"

        If Not InStr(Str_type_cable.ToUpper, "AR2V") = 0 Then
            Calcul_Alu_ou_cuivre = "Al"
        ElseIf Not InStr(Str_type_cable.ToUpper, "ALU") = 0 Then
            Calcul_Alu_ou_cuivre = "Al"
        Else

        End If
        Return Calcul_Alu_ou_cuivre
    End Function

    ''' <summary>
    ''' Normalizes the differential sensitivity text. "0.03", "0,03", "30mA" and "30 mA" give
    ''' "Dif.30mA", and the matching 0.3 and 300 mA spellings give "Dif.300mA". Nothing or empty
    ''' gives "Prot Base", and any other value gives "Autres Différentiels".
    ''' </summary>
    Public Function Mise_en_forme_Note_de_calcul_DIFFERENTIEL(ByVal Str_diff As String) As String
        Dim Differentiel As String
        If Not Str_diff = Nothing Then

            If Str_diff = "" Then
                Differentiel = "Prot Base"
            ElseIf Str_diff.ToUpper = "0.03" Then
                Differentiel = "Dif.30mA"
            ElseIf Str_diff.ToUpper = "0,03" Then
                Differentiel = "Dif.30mA"
            ElseIf Str_diff.ToUpper = "30MA" Then
                Differentiel = "Dif.30mA"
            ElseIf Str_diff.ToUpper = "30 MA" Then
                Differentiel = "Dif.30mA"
            ElseIf Str_diff.ToUpper = "0.3" Then
                Differentiel = "Dif.300mA"
            ElseIf Str_diff.ToUpper = "0,3" Then
                Differentiel = "Dif.300mA"
            ElseIf Str_diff.ToUpper = "300MA" Then
                Differentiel = "Dif.300mA"
            ElseIf Str_diff.ToUpper = "300 MA" Then
                Differentiel = "Dif.300mA"
            Else
                Differentiel = "Autres Différentiels"
            End If
        Else
            Differentiel = "Prot Base"
        End If
        Return Differentiel

    End Function

    ''' <summary>
    ''' Only the four spellings of a D curve ("Courbe D", "CourbeD", "TypeD", "Type D", in any case)
    ''' give "Disjonct. D". Anything else, including empty or Nothing, gives "Disjonct. C".
    ''' </summary>
    Public Function Mise_en_forme_Note_de_calcul_TYPE_DISJONCTEUR(ByVal Str_type_disj As String) As String
        Dim Disjoncteurs As String
        If Not Str_type_disj = Nothing Then
            If Str_type_disj = "" Then
                Disjoncteurs = "Disjonct. C"
            ElseIf Str_type_disj.ToUpper = "COURBE D" Then
                Disjoncteurs = "Disjonct. D"
            ElseIf Str_type_disj.ToUpper = "COURBED" Then
                Disjoncteurs = "Disjonct. D"
            ElseIf Str_type_disj.ToUpper = "TYPED" Then
                Disjoncteurs = "Disjonct. D"
            ElseIf Str_type_disj.ToUpper = "TYPE D" Then
                Disjoncteurs = "Disjonct. D"
            Else
                Disjoncteurs = "Disjonct. C"
            End If
        Else
            Disjoncteurs = "Disjonct. C"
        End If
        Return Disjoncteurs

    End Function

#End Region

End Class

''' <summary>
''' Keeps a last-in, first-out history of grid cell values taken before the operator edits them.
''' Each saved value can then be put back one at a time.
''' </summary>
Public Class Class_Undo_Redo

    ''' <summary>
    ''' The array has 1001 slots of three strings: the row's Tag, the column index and the old
    ''' value. A slot is free when its first string is Nothing or empty, and the filled slots always
    ''' form a prefix of the array.
    ''' </summary>
    Private table_Save(1000, 2) As String


    ''' <summary>
    ''' Call this before the cell changes. The row is recorded by its Tag rather than its position,
    ''' so Undo_Datagriview can find it again after the grid has been re-sorted.
    ''' </summary>
    Public Sub Sauvegarder_valeur_datagridview(ByVal My_datagridview As DataGridView, ByVal Int_Row As Integer, ByVal Int_Column As Integer)
        'sauvegarde de l'ancienne valeur (avant modification par l'operareur)

        Dim Int_Index_ligne_datagridview As Integer = My_datagridview.Rows(Int_Row).Tag
        Dim Str_Val As String = My_datagridview.Item(Int_Column, Int_Row).Value
        If Str_Val = Nothing Then
            Str_Val = ""
        End If

        ' The value goes into the first free slot. When all 1001 slots are filled, the value is
        ' not stored and the whole history is wiped, so the next save starts again at slot 0.
        For i = 0 To UBound(table_Save)
            If table_Save(i, 0) = Nothing Then
                table_Save(i, 0) = Int_Index_ligne_datagridview
                table_Save(i, 1) = Int_Column
                table_Save(i, 2) = Str_Val
                Exit Sub
            End If
        Next

        'table pleine : on vide la sauvegarde
        For i = 0 To UBound(table_Save)

            table_Save(i, 0) = Nothing
            table_Save(i, 1) = Nothing
            table_Save(i, 2) = Nothing

        Next

    End Sub

    'false = impossible
    Public Sub Undo_Datagriview(ByRef My_Datagirdiew As DataGridView)

        ' An empty slot 0 means there is nothing to undo, and the grid is left untouched.
        If Not table_Save(0, 0) = Nothing Then
            For i = 0 To UBound(table_Save) + 1

                ' Under Option Compare Text, comparing with Nothing is also true for "". The entry
                ' just below the first empty slot (or the last slot when all are filled) is the most
                ' recent one, and slot 0 is known to be filled, so i - 1 is never negative.
                If i > UBound(table_Save) OrElse table_Save(i, 0) = Nothing Then
                    'supprimer l'undo datagridview Departs
                    Dim Index_ligne As Integer = table_Save(i - 1, 0)
                    Dim Index_colonne As Integer = table_Save(i - 1, 1)
                    Dim Valeur As String = table_Save(i - 1, 2)

                    ' The saved value goes back into the first row whose Tag equals the stored
                    ' index. If no row matches, nothing in the grid changes, but the entry is
                    ' still removed.
                    For i_ligne = 0 To My_Datagirdiew.Rows.Count - 1
                        If My_Datagirdiew.Rows(i_ligne).Tag = Index_ligne Then
                            My_Datagirdiew.Item(Index_colonne, i_ligne).Value = Valeur
                            Exit For
                        End If
                    Next

                    ' Emptying the slot pops the entry, so the next undo restores the previous
                    ' edit.
                    table_Save(i - 1, 0) = Nothing
                    table_Save(i - 1, 1) = Nothing
                    table_Save(i - 1, 2) = Nothing

                    Exit For
                End If
            Next


        End If

    End Sub

    ''' <summary>
    ''' Empties every slot, so the next undo does nothing until a new value is saved.
    ''' </summary>
    Public Sub Reset()
        For i = 0 To UBound(table_Save)

            table_Save(i, 0) = Nothing
            table_Save(i, 1) = Nothing
            table_Save(i, 2) = Nothing

        Next

    End Sub


End Class
