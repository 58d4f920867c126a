' Looks up values in combo-box lists after normalizing them, and reads attribute values from one
' block reference in a drawing's model space into a DataGridView row. The lookup methods compare
' item text after removing hyphens and spaces, mapping lowercase é and è to E, and uppercasing.
' They return the item's original text, so callers get the exact list entry. The two readers open
' a transaction and scan model space for the BlockReference whose handle matches the given string.
' They copy matching attribute texts into named columns of row Int_Row and stop at the first
' match. Option Compare Text on this line makes every string = here case-insensitive, while
' String.Contains and Replace stay ordinal.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Security.Cryptography


Imports System.Linq

Partial Public Class Class_Read_Save_Schema

    Implements IDisposable


    ''' <summary>
    ''' Returns True as soon as an item equals Str_valeur and False for an empty list. Under Option
    ''' Compare Text the = is case-insensitive, so "abc" matches an item "ABC".
    ''' </summary>
    Private Function Verifier_si_la_valeur_est_dans_le_comobox(Str_valeur As String, ByRef My_ComboBoxColumn As DataGridViewComboBoxCell) As Boolean

        Dim Bool_la_valeur_est_dans_le_combobox As Boolean = False
        For i = 0 To My_ComboBoxColumn.Items.Count - 1
            If My_ComboBoxColumn.Items(i) = Str_valeur Then
                Bool_la_valeur_est_dans_le_combobox = True
                Exit For
            End If
        Next

        Return Bool_la_valeur_est_dans_le_combobox
    End Function

    ''' <summary>
    ''' Adds Str_valeur to the Items of a late-bound object unless an equal item already exists. The
    ''' object can be anything exposing Items with Count, an indexer and Add. The list therefore
    ''' never gains a case-insensitive duplicate of the value.
    ''' </summary>
    Public Sub Verifier_si_la_valeur_est_dans_le_comoboxcolumn_datagrdiview(Str_valeur As String, ByRef My_ComboBoxColumn As Object)

        Dim Bool_la_valeur_est_dans_le_combobox As Boolean = False
        For i = 0 To My_ComboBoxColumn.Items.Count - 1

            If My_ComboBoxColumn.Items(i) = Str_valeur Then
                Bool_la_valeur_est_dans_le_combobox = True
                ' Leaving as soon as a match is found means the Add below is reached only when no
                ' item matched.
                Exit Sub
            End If
        Next

        If Bool_la_valeur_est_dans_le_combobox = False Then
            My_ComboBoxColumn.Items.Add(Str_valeur)
        End If

    End Sub

    ''' <summary>
    ''' Finds the list entry that matches once both sides are normalized and the search value is
    ''' forced to end with the differential marker. Example: "Bloc - 2P" becomes "BLOC2P", then
    ''' "BLOC2PDIFFERENTIEL". An item "Bloc 2P Différentiel" normalizes to the same string, so that
    ''' item's original text is returned. With no match, a warning box shows the normalized value
    ''' and "" is returned.
    ''' </summary>
    Public Function Rechercher_valeur_avec_differentiel(Str_valeur As String, ByRef My_ComboBoxColumn As Object) As String
        Dim Str_Nom_bloc_bd As String = ""
        'Supprimer les caractères speciaux pour la recherche
        Str_valeur = Str_valeur.Replace("-", "")
        Str_valeur = Str_valeur.Replace(" ", "")
        Str_valeur = Str_valeur.Replace(" ", "")
        Str_valeur = Str_valeur.Replace("é", "E")
        Str_valeur = Str_valeur.Replace("è", "E")
        Str_valeur = Str_valeur.ToUpper
        ' The check runs after ToUpper, and Contains is ordinal, so only the uppercase marker
        ' counts. A value that already holds it anywhere is left as is, without a second copy
        ' appended.
        If Str_valeur.Contains("DIFFERENTIEL") = False Then
            Str_valeur = Str_valeur & "DIFFERENTIEL"
        End If
        Dim Bool_bloc_trouve As Boolean = False
        Dim Str_Temp As String
        For i = 0 To My_ComboBoxColumn.Items.Count - 1
            ' Each item goes through the same normalization as the search value, while the item
            ' itself stays untouched so its exact text can be returned.
            Str_Temp = My_ComboBoxColumn.Items(i)
            Str_Temp = Str_Temp.Replace("-", "")
            Str_Temp = Str_Temp.Replace(" ", "")
            Str_Temp = Str_Temp.Replace(" ", "")
            Str_Temp = Str_Temp.Replace("é", "E")
            Str_Temp = Str_Temp.Replace("è", "E")
            Str_Temp = Str_Temp.ToUpper
            If Str_Temp = Str_valeur Then
                Str_Nom_bloc_bd = My_ComboBoxColumn.Items(i)
                ' Jumping to the label skips the warning below once a match is found.
                GoTo fin
            End If

        Next
        ' Reached only when the loop found no match, so the message shows the normalized value,
        ' not what the user typed.
        If Str_Nom_bloc_bd = "" Then
            MsgBox("Bloc " & Str_valeur & " Inexistant. Merci de modifier votre saisie", MsgBoxStyle.Exclamation)
        End If
fin:
        Return Str_Nom_bloc_bd
    End Function

    ''' <summary>
    ''' Does the same normalized lookup as the differential version, but removes every occurrence of
    ''' the marker from the search value only. Items that still contain the marker therefore never
    ''' match. Example: "Bloc 2P différentiel" becomes "BLOC2P" and matches an item "Bloc-2P". With
    ''' no match it returns "" and shows no message.
    ''' </summary>
    Public Function Rechercher_valeur_sans_differentiel(Str_valeur As String, ByRef My_ComboBoxColumn As Object) As String
        Dim Str_Nom_bloc_bd As String = ""
        'Supprimer les caractères speciaux pour la recherche
        Str_valeur = Str_valeur.Replace("-", "")
        Str_valeur = Str_valeur.Replace(" ", "")
        Str_valeur = Str_valeur.Replace(" ", "")
        Str_valeur = Str_valeur.Replace("é", "E")
        Str_valeur = Str_valeur.Replace("è", "E")
        Str_valeur = Str_valeur.ToUpper
        Str_valeur = Str_valeur.Replace("DIFFERENTIEL", "")


        Dim Bool_bloc_trouve As Boolean = False
        Dim Str_Temp As String
        For i = 0 To My_ComboBoxColumn.Items.Count - 1
            Str_Temp = My_ComboBoxColumn.Items(i)
            Str_Temp = Str_Temp.Replace("-", "")
            Str_Temp = Str_Temp.Replace(" ", "")
            Str_Temp = Str_Temp.Replace(" ", "")
            Str_Temp = Str_Temp.Replace("é", "E")
            Str_Temp = Str_Temp.Replace("è", "E")
            Str_Temp = Str_Temp.ToUpper
            If Str_Temp = Str_valeur Then
                Str_Nom_bloc_bd = My_ComboBoxColumn.Items(i)
                Exit For
            End If

        Next

        Return Str_Nom_bloc_bd
    End Function



    ''' <summary>
    ''' Copies protection attribute texts into row Int_Row of DataGridView_Departs, in the columns
    ''' REPERE, INTENSITE, DIFFERENTIEL, TYPE, TYPE_2 and TYPE_3. The source is the block reference
    ''' whose handle string equals Str_Handle. A cell with no matching attribute keeps its previous
    ''' value.
    ''' </summary>
    Private Sub Bloc_PROTECTION_Read_Attribut(db As Database, ByRef DataGridView_Departs As DataGridView, Int_Row As Integer, Str_Handle As String)

        Using tr As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                Using btr As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    ' Each model-space entity is opened for read with forceOpenOnLockedLayer set,
                    ' so locked layers do not stop the scan; erased objects are not opened.
                    For Each entid As ObjectId In btr
                        ' The empty Catch swallows any failure on one entity, including a missing
                        ' grid column, and the scan moves on to the next entity.
                        Try

                            Using ent As DBObject = tr.GetObject(entid, OpenMode.ForRead, False, True)
                                Dim classname As String
                                classname = ""
                                Try
                                    classname = ent.GetType().Name
                                Catch
                                End Try
                                ' Matching on the exact runtime type name restricts the check to
                                ' plain BlockReference objects; derived types report a different
                                ' name.
                                If classname = "BlockReference" Then
                                    Using acBlkRef As BlockReference = ent
                                        ' The handle's text form is compared with =, so under
                                        ' Option Compare Text its hex digits match regardless of
                                        ' case.
                                        If acBlkRef.Handle.ToString = Str_Handle Then
                                            Using acBlkRef2 As BlockReference = entid.GetObject(OpenMode.ForRead, False, True)

                                                Dim classe_decompose_chaine = New Class_Fichier_Ini

                                                'Recherche la valeur dans le bloc
                                                For j = 0 To acBlkRef2.AttributeCollection.Count - 1
                                                    Using acAttRef As AttributeReference = acBlkRef2.AttributeCollection.Item(j).GetObject(OpenMode.ForRead, False, True)
                                                        ' A Class_BD_Schema is created and disposed for each
                                                        ' attribute only to read the tag settings.
                                                        Using acbd = New Class_BD_Schema
                                                            ' The tests form a priority chain. The first three
                                                            ' use Contains, an ordinal, case-sensitive substring
                                                            ' test. The TYPE tests need the whole tag to equal
                                                            ' the setting, ignoring case. A tag containing the
                                                            ' REPERE setting counts as REPERE even if it would
                                                            ' also match a later test. When several attributes
                                                            ' map to one column, the last in the collection
                                                            ' wins.
                                                            If acAttRef.Tag.Contains(acbd.Str_Attributs_BLOC_PROTECTION_REPERE) Then

                                                                DataGridView_Departs.Item("REPERE", Int_Row).Value = acAttRef.TextString


                                                            Else

                                                                If acAttRef.Tag.Contains(acbd.Str_Attributs_BLOC_PROTECTION_INTENSITE) Then
                                                                    DataGridView_Departs.Item("INTENSITE", Int_Row).Value = acAttRef.TextString
                                                                Else
                                                                    If acAttRef.Tag.Contains(acbd.Str_Attributs_BLOC_PROTECTION_DIFFERENTIEL) Then
                                                                        DataGridView_Departs.Item("DIFFERENTIEL", Int_Row).Value = acAttRef.TextString
                                                                    Else
                                                                        If acAttRef.Tag = acbd.Str_Attributs_BLOC_PROTECTION_TYPE Then
                                                                            DataGridView_Departs.Item("TYPE", Int_Row).Value = acAttRef.TextString
                                                                        Else
                                                                            If acAttRef.Tag = acbd.Str_Attributs_BLOC_PROTECTION_TYPE_2 Then
                                                                                DataGridView_Departs.Item("TYPE_2", Int_Row).Value = acAttRef.TextString
                                                                            Else
                                                                                If acAttRef.Tag = acbd.Str_Attributs_BLOC_PROTECTION_TYPE_3 Then
                                                                                    DataGridView_Departs.Item("TYPE_3", Int_Row).Value = acAttRef.TextString
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End Using
                                                    End Using
                                                Next

                                            End Using
                                            ' Stopping after the first matching reference leaves
                                            ' through the Using blocks, so the transaction is
                                            ' disposed without Commit. Since everything was opened
                                            ' for read, the drawing is unchanged either way.
                                            Exit Sub
                                        End If
                                    End Using
                                End If
                            End Using
                        Catch
                        End Try

                    Next
                End Using
            End Using
            ' Reached only when no reference in model space matched the handle.
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Runs the same handle scan as the protection reader but copies only the attribute whose tag
    ''' contains the JDB name setting, writing it into Column_Nom_JDB of row Int_Row.
    ''' </summary>
    Private Sub Bloc_JDB_Read_Attribut(db As Database, ByRef DataGridView_Departs As DataGridView, Int_Row As Integer, Str_Handle As String)

        Using tr As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                Using btr As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    For Each entid As ObjectId In btr
                        Try

                            Using ent As DBObject = tr.GetObject(entid, OpenMode.ForRead, False, True)
                                Dim classname As String
                                classname = ""
                                Try
                                    classname = ent.GetType().Name
                                Catch
                                End Try
                                If classname = "BlockReference" Then
                                    Using acBlkRef As BlockReference = ent
                                        If acBlkRef.Handle.ToString = Str_Handle Then
                                            Using acBlkRef2 As BlockReference = entid.GetObject(OpenMode.ForRead, False, True)

                                                Dim classe_decompose_chaine = New Class_Fichier_Ini

                                                'Recherche la valeur dans le bloc
                                                For j = 0 To acBlkRef2.AttributeCollection.Count - 1
                                                    Using acAttRef As AttributeReference = acBlkRef2.AttributeCollection.Item(j).GetObject(OpenMode.ForRead, False, True)
                                                        Using acbd = New Class_BD_Schema
                                                            If acAttRef.Tag.Contains(acbd.Str_Attributs_BLOC_JDB_Nom) Then

                                                                ' Empty text is skipped, so an empty attribute never
                                                                ' blanks an existing cell; when several attributes
                                                                ' match, the last non-empty one wins.
                                                                If acAttRef.TextString <> "" Then
                                                                    DataGridView_Departs.Item("Column_Nom_JDB", Int_Row).Value = acAttRef.TextString
                                                                End If

                                                            End If
                                                        End Using
                                                    End Using
                                                Next

                                            End Using
                                            ' As in the protection reader, the first matching
                                            ' reference ends the scan, and the read-only
                                            ' transaction is disposed without Commit.
                                            Exit Sub
                                        End If
                                    End Using
                                End If
                            End Using
                        Catch
                        End Try

                    Next
                End Using
            End Using
            tr.Commit()
        End Using
    End Sub

End Class
