' Handles edits and button clicks in the feeder grid (DataGridView_Départs) of an electrical
' schematic and pushes each change into the drawing Database. Each grid row holds, per feeder, the
' handles of up to five blocks (protection, protection accessory, JDB, after-JDB accessory,
' conductor), so the edited column name decides which block is saved, rebuilt, recoloured, moved
' or deleted. The work is done through short-lived Class_Read_Save_Schema or
' Class_Insertion_Modification_Schema instances in Using blocks, or through methods of the current
' instance. Option Compare Text makes every column-name test below case-insensitive.
Option Compare Text

Imports Teigha.Geometry
Imports Microsoft.VisualBasic
Imports System
Imports Teigha.DatabaseServices
Imports DordeZa.Acad.ApplicationServices
Imports Teigha.Colors
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DordeZa.Acad

Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

    ''' <summary>
    ''' Routes an edit of column Str_nom_colonne in row Int_row to the matching block update. Tests
    ''' of the form Value = "" = False read as (Value = "") = False, so they hold only when the cell
    ''' is non-blank. Under late binding, an empty cell (Nothing) compares equal to "". An edit of
    ''' PROTECTION is handled by its own branch. Every other column goes through the Else branch,
    ''' where several independent If tests run in turn.
    ''' </summary>
    Sub DataGridView_JDB_Mise_a_jour_valeur(ByRef db As Database, ByRef DataGridView_Départs As DataGridView, ByRef DataGridView_Attributs As DataGridView, ByVal Int_row As Integer, ByVal Str_nom_colonne As String, ByVal Bool_inserer_depart_type As Boolean, ByVal Bool_afficher_message As Boolean, ByVal Type_de_modif As Type_modif_Protection)
        'VERIF DU CONTENU DU CHAMP AVANT D'INSERER UN BLOC PROTECTION OU JDB

        If Str_nom_colonne = "Column_Niveau" Then
            ' Renames a level edit so that it takes the same path as a change of protection type.
            Str_nom_colonne = "TYPE_PROTECTION"
        End If

        ' Edits to reference, rating or type texts change only the attributes of the existing
        ' protection block, located by the handle stored in the row.
        If Str_nom_colonne = "REPERE" Or Str_nom_colonne = "INTENSITE" Or Str_nom_colonne = "TYPE" Or
           Str_nom_colonne = "TYPE_2" Or Str_nom_colonne = "TYPE_3" Then
            Using Obj As New Class_Read_Save_Schema
                Obj.Bloc_PROTECTION_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_PROTECTION", Int_row).Value)
            End Using
        End If

        ' A change of protection type or JDB type rebuilds every block of the row. The three
        ' dependent cells first take the background colour of the JDB type cell and are unlocked,
        ' so that the user can edit them afterwards.
        If Str_nom_colonne = "TYPE_PROTECTION" Or Str_nom_colonne = "Column_Niveau" Or Str_nom_colonne = "Column_Type_JDB" Then

            DataGridView_Départs.Item("PROTECTION", Int_row).Style.BackColor = DataGridView_Départs.Item("Column_Type_JDB", Int_row).Style.BackColor
            DataGridView_Départs.Item("Column_Acc_JDB", Int_row).Style.BackColor = DataGridView_Départs.Item("Column_Type_JDB", Int_row).Style.BackColor
            DataGridView_Départs.Item("ACCESSOIRE_PROTECTION", Int_row).Style.BackColor = DataGridView_Départs.Item("Column_Type_JDB", Int_row).Style.BackColor

            DataGridView_Départs.Item("PROTECTION", Int_row).ReadOnly = False
            DataGridView_Départs.Item("Column_Acc_JDB", Int_row).ReadOnly = False
            DataGridView_Départs.Item("ACCESSOIRE_PROTECTION", Int_row).ReadOnly = False

            Using Obj As New Class_Read_Save_Schema

                ' Each block is modified only when its own cell is non-blank. The JDB call also
                ' receives the level value.
                If DataGridView_Départs.Item("PROTECTION", Int_row).Value = "" = False Then
                    Obj.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_PROTECTION", Int_row).Value, Type_de_modif)
                End If

                If DataGridView_Départs.Item("ACCESSOIRE_PROTECTION", Int_row).Value = "" = False Then
                    Obj.Bloc_ACCESSOIRE_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value, Type_de_modif)
                End If

                If DataGridView_Départs.Item("Column_Type_JDB", Int_row).Value = "" = False Then
                    Obj.Bloc_JDB_Modification(db, DataGridView_Départs, DataGridView_Attributs, Int_row, DataGridView_Départs.Item("HANDLE_JDB", Int_row).Value, DataGridView_Départs.Item("Column_Niveau", Int_row).Value, Type_de_modif)
                End If

                If DataGridView_Départs.Item("Column_Acc_JDB", Int_row).Value = "" = False Then
                    Obj.Bloc_ACCESSOIRE_JDB_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_APRES_JDB", Int_row).Value, Type_de_modif)
                End If

                ' Conductor blocks are handled only when the unifilar option is checked on the
                ' parameter form. With a protection type set, the conductor is modified. Without
                ' one, an existing conductor block is deleted through its handle, with the origin
                ' point passed as start point.
                If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                    If DataGridView_Départs.Item("TYPE_PROTECTION", Int_row).Value = Nothing = False Then
                        Obj.Bloc_CONDUCTEURS_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_CONDUCTEUR", Int_row).Value, Type_de_modif)
                    Else
                        If DataGridView_Départs.Item("HANDLE_CONDUCTEUR", Int_row).Value = "" = False Then
                            Using Obj_Suppr As New Class_Insertion_Modification_Schema
                                Dim P_Start As New Teigha.Geometry.Point3d(0, 0, 0)
                                Obj_Suppr.Suppresion_Schema_Elec_Bloc(db, DataGridView_Départs.Item("HANDLE_CONDUCTEUR", Int_row).Value, P_Start)
                            End Using
                        End If
                    End If
                End If

            End Using

        End If


        ' A protection value is only applied when a protection type exists. Otherwise a non-blank
        ' entry is rejected and reset to "", and the message appears only when
        ' Bool_afficher_message is True.
        If Str_nom_colonne = "PROTECTION" Then
            If DataGridView_Départs.Item("TYPE_PROTECTION", Int_row).Value = "" = False Then
                Using Obj As New Class_Read_Save_Schema
                    Obj.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_PROTECTION", Int_row).Value, Type_de_modif)
                End Using
            Else
                If DataGridView_Départs.Item(Str_nom_colonne, Int_row).Value = "" = False Then
                    If Bool_afficher_message = True Then MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                    DataGridView_Départs.Item(Str_nom_colonne, Int_row).Value = ""
                End If
            End If
        Else
            ' Runs only for columns other than PROTECTION.
            If Str_nom_colonne = "REPERE_ACCESSOIRE_PROTECTION" Then
                Using Obj As New Class_Read_Save_Schema
                    Obj.Bloc_ACCESSOIRE_PROTECTION_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value)
                End Using
            End If

            ' Same rule as for PROTECTION. Here the message is shown whenever a non-blank value is
            ' rejected, whatever Bool_afficher_message says.
            If Str_nom_colonne = "ACCESSOIRE_PROTECTION" Then
                If DataGridView_Départs.Item("TYPE_PROTECTION", Int_row).Value = "" = False Then
                    Using Obj As New Class_Read_Save_Schema
                        Obj.Bloc_ACCESSOIRE_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value, Type_de_modif)
                    End Using
                Else
                    If DataGridView_Départs.Item(Str_nom_colonne, Int_row).Value = "" = False Then
                        MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                        DataGridView_Départs.Item(Str_nom_colonne, Int_row).Value = ""
                    End If
                End If
            End If

            ' The after-JDB accessory also requires a protection type. Otherwise a non-blank entry
            ' is cleared with a message.
            If Str_nom_colonne = "Column_Acc_JDB" Then
                If DataGridView_Départs.Item("TYPE_PROTECTION", Int_row).Value = "" = False Then
                    Using Obj As New Class_Read_Save_Schema
                        Obj.Bloc_ACCESSOIRE_JDB_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_APRES_JDB", Int_row).Value, Type_de_modif)
                    End Using
                Else
                    If DataGridView_Départs.Item(Str_nom_colonne, Int_row).Value = "" = False Then
                        MsgBox(My.Resources.Merci_de_renseigner_la_colonne, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                        DataGridView_Départs.Item(Str_nom_colonne, Int_row).Value = ""
                    End If
                End If
            End If

            If Str_nom_colonne = "REPERE_ACC_JDB" Then
                Using Obj As New Class_Read_Save_Schema
                    Obj.Bloc_ACCESSOIRE_JDB_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_APRES_JDB", Int_row).Value)
                End Using
            End If

            If Str_nom_colonne = "Column_Nom_JDB" Then
                Using Obj As New Class_Read_Save_Schema
                    Obj.Bloc_JDB_Save_Attribut(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_JDB", Int_row).Value)
                End Using
            End If

            ' The chosen colour is applied to both the JDB block and the after-JDB block.
            ' Bloc_Modifie_couleur is called on the current instance, not on Obj.
            If Str_nom_colonne = "Column_Couleur" Then
                Using Obj As New Class_Read_Save_Schema
                    'JDB
                    Bloc_Modifie_couleur(db, DataGridView_Départs.Item("HANDLE_JDB", Int_row).Value, DataGridView_Départs.Item("Column_Couleur", Int_row).Value)
                    Bloc_Modifie_couleur(db, DataGridView_Départs.Item("HANDLE_APRES_JDB", Int_row).Value, DataGridView_Départs.Item("Column_Couleur", Int_row).Value)
                End Using
            End If

            ' Any exception raised while filling in the defaults is caught and ignored, so a
            ' failure here leaves the cells partly filled with no message.
            Try

                ' Choosing a JDB type fills an empty, editable PROTECTION cell and an empty,
                ' editable after-JDB accessory cell with the default texts from the parameter
                ' form. Each filled cell's block is then rebuilt. Cells that already hold a value
                ' are left as they are.
                If Str_nom_colonne = "Column_Type_JDB" Then
                    If DataGridView_Départs.Item("PROTECTION", Int_row).Value = Nothing = True Then
                        If DataGridView_Départs.Item("PROTECTION", Int_row).ReadOnly = False Then
                            DataGridView_Départs.Item("PROTECTION", Int_row).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Protection_Disjoncteur.Text
                            Using Obj As New Class_Read_Save_Schema
                                Obj.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_PROTECTION", Int_row).Value, Type_de_modif)
                            End Using
                        End If
                    End If

                    If DataGridView_Départs.Item("Column_Acc_JDB", Int_row).Value = Nothing = True Then
                        If DataGridView_Départs.Item("Column_Acc_JDB", Int_row).ReadOnly = False Then
                            DataGridView_Départs.Item("Column_Acc_JDB", Int_row).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_Accessoire.Text
                            Using Obj As New Class_Read_Save_Schema
                                Obj.Bloc_ACCESSOIRE_JDB_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_APRES_JDB", Int_row).Value, Type_de_modif)
                            End Using
                        End If
                    End If
                End If

            Catch
            End Try


            Try

                ' Toggling the differential cell swaps the protection reference for its variant
                ' with or without a differential, using the PROTECTION column's choices. For
                ' example, a non-blank DIFFERENTIEL takes the path through
                ' Rechercher_valeur_avec_differentiel. When the lookup returns "", the current
                ' protection and its block stay unchanged.
                If Str_nom_colonne = "DIFFERENTIEL" Then
                    Dim Valeur_Disjoncteur, Valeur_temp As String

                    If DataGridView_Départs.Item("DIFFERENTIEL", Int_row).Value = "" = False Then

                        If DataGridView_Départs.Item("PROTECTION", Int_row).Value = Nothing = False Then

                            Valeur_temp = Rechercher_valeur_avec_differentiel(DataGridView_Départs.Item("PROTECTION", Int_row).Value, DataGridView_Départs.Columns.Item("PROTECTION"))

                            If Valeur_temp <> "" Then
                                DataGridView_Départs.Item("PROTECTION", Int_row).Value = Valeur_temp
                                ' Called on the current instance rather than through a new
                                ' Class_Read_Save_Schema.
                                Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_PROTECTION", Int_row).Value, Type_de_modif)
                            End If
                        End If

                    Else
                        If DataGridView_Départs.Item("PROTECTION", Int_row).Value = Nothing = False Then
                            Valeur_Disjoncteur = Rechercher_valeur_sans_differentiel(DataGridView_Départs.Item("PROTECTION", Int_row).Value, DataGridView_Départs.Columns.Item("PROTECTION"))
                            If Valeur_Disjoncteur <> "" Then
                                DataGridView_Départs.Item("PROTECTION", Int_row).Value = Valeur_Disjoncteur
                                Using Obj As New Class_Read_Save_Schema
                                    Obj.Bloc_PROTECTION_Modification(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_PROTECTION", Int_row).Value, Type_de_modif)
                                End Using
                            End If

                        End If
                    End If

                End If
            Catch ex As Exception
                ' Unlike the block above, errors from the differential lookup or the block update
                ' are reported to the user.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "DRANERO-BRASANIX")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Handles clicks on the row's position and length buttons. Str_nom_colonne tells the
    ''' direction, and the shift or resize itself is done by Bloc_JDB_Décaller and
    ''' Bloc_JDB_Longueur.
    ''' </summary>
    Sub DataGridView_JDB_CLICK(ByRef db As Database, ByRef DataGridView_Départs As DataGridView, ByVal Int_row As Integer, ByVal Str_nom_colonne As String)
        ' A position click moves all five blocks of the row with the same column name. Conductor,
        ' protection, JDB, protection accessory and after-JDB accessory are called in that order,
        ' so the whole feeder shifts together.
        If Str_nom_colonne = "Column_Position_Moins" Or Str_nom_colonne = "Column_Position_Plus" Then
            Using Obj As New Class_Read_Save_Schema

                Obj.Bloc_JDB_Décaller(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_CONDUCTEUR", Int_row).Value, Str_nom_colonne)
                Obj.Bloc_JDB_Décaller(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_PROTECTION", Int_row).Value, Str_nom_colonne)
                Obj.Bloc_JDB_Décaller(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_JDB", Int_row).Value, Str_nom_colonne)
                Obj.Bloc_JDB_Décaller(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_row).Value, Str_nom_colonne)
                Obj.Bloc_JDB_Décaller(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_APRES_JDB", Int_row).Value, Str_nom_colonne)

            End Using
        End If


        ' A length click changes only the JDB block. Because of Option Compare Text,
        ' "Column_Long_plus" also matches a column named with a capital P.
        If Str_nom_colonne = "Column_Long_Moins" Or Str_nom_colonne = "Column_Long_plus" Then

            Using Obj As New Class_Read_Save_Schema
                Obj.Bloc_JDB_Longueur(db, DataGridView_Départs, Int_row, DataGridView_Départs.Item("HANDLE_JDB", Int_row).Value, Str_nom_colonne)
            End Using
        End If

    End Sub

End Class
