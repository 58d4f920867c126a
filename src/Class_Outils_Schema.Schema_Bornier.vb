' Rebuilds terminal-block tables in the drawing from a cable grid, and provides a routine that
' numbers schema elements. The update first completes each row's connection reference in the grid.
' It then clears every DRANERO_BORNIERS table and groups rows by a chosen column. Each row is
' written into a BORNIER_nnn attribute of the table whose index matches its group. The three
' clearing routines and the update share one model-space scan pattern: only block references at or
' right of Form_Schema_Elec.Double_debut_schema count, and their names come from
' Class_DRANERO_Teigha. Option Compare Text makes every string comparison here case-insensitive,
' including tags, group values and names.
Option Compare Text
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Drawing
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.Runtime
Imports Unikey.Net

Partial Public Class Class_Outils_Schema
    Implements IDisposable

#Region "Routine Mise à Jour BORNIER"

    ''' <summary>
    ''' Rewrites every DRANERO_BORNIERS table from the grid. It first fills REPERE_RACCORDEMENT in
    ''' the grid itself. It then blanks all terminal-block tables, so no value from an earlier run
    ''' stays behind. Next it places rows group by group, 55 slots per table, and finally reports
    ''' the rows with a cable that found no slot.
    ''' </summary>
    Public Sub Mise_a_jour_SCHEMA_BORNIER(ByRef db As Database, ByRef Treeview_folios As TreeView, MyDatagridview As DataGridView)
        ' Int_folio counts the gray NOM_DEPART rows seen so far, including the current one,
        ' because it is incremented before the row's reference is filled.
        Dim Int_folio As Integer = 0
        For i = 0 To MyDatagridview.RowCount - 1
            If MyDatagridview.Item("NOM_DEPART", i).Style.BackColor = System.Drawing.Color.Gray Then
                Int_folio += 1
            End If
            ' "Gauche" copies the reference of the row above. Rows are handled top-down, so that
            ' row already holds its final value, and a run of "Gauche" rows all inherit the
            ' reference above the run. On row 0 the index -1 throws, and the empty Catch leaves
            ' the cell as it is.
            If MyDatagridview.Item("RACCORDEMENT", i).Value = "Gauche" Then
                Try
                    MyDatagridview.Item("REPERE_RACCORDEMENT", i).Value = MyDatagridview.Item("REPERE_RACCORDEMENT", i - 1).Value
                Catch
                End Try

            End If
            ' "Droite" reads the row below before that row has been processed, so it gets that
            ' row's raw value, which may still be blank. On the last row the out-of-range index is
            ' caught and ignored.
            If MyDatagridview.Item("RACCORDEMENT", i).Value = "Droite" Then
                Try
                    MyDatagridview.Item("REPERE_RACCORDEMENT", i).Value = MyDatagridview.Item("REPERE_RACCORDEMENT", i + 1).Value
                Catch
                End Try
            End If
            ' A reference that is still blank, including one copied blank from a neighbour, falls
            ' back to the folio label. Example: with gray rows at indexes 0 and 5, a blank row 3
            ' becomes "Folio 1" and a blank row 7 becomes "Folio 2".
            If MyDatagridview.Item("REPERE_RACCORDEMENT", i).Value = "" Then
                MyDatagridview.Item("REPERE_RACCORDEMENT", i).Value = "Folio " & Int_folio
            End If
        Next
        ' Every row that could be placed is listed here first, and each entry is deleted when its
        ' row is written into a table. The entry text must stay identical to the one rebuilt in
        ' Modifier_str_message_fin_traitement, or Replace never matches and the row is reported
        ' even after it is written.
        Dim Str_message_fin_traitement As String = ""
        For i = 0 To MyDatagridview.RowCount - 1
            If Not (MyDatagridview.Item("NOM_DEPART", i).Style.BackColor = System.Drawing.Color.Gray) Then
                ' VB string comparison treats Nothing and "" as equal, so both tests say the same
                ' thing: the CABLE cell holds text.
                If Not (MyDatagridview.Item("CABLE", i).Value = "") Or Not (MyDatagridview.Item("CABLE", i).Value = Nothing) Then
                    Str_message_fin_traitement += vbNewLine & "Ligne " & i & " - " & MyDatagridview.Item("NOM_DEPART", i).Value & " - " & MyDatagridview.Item("DESCRIPTION", i).Value & " - " & MyDatagridview.Item("REPERE", i).Value
                End If
            End If
        Next
        'efface toute les valeurs 
        efface_all_valeur_SCHEMA_BORNIER(db)
        ' The combo text selects the grid column used for grouping. Two display labels are mapped
        ' to column names, and any other text is used directly as a column name, so it must match
        ' a column of the grid.
        Dim str_champ As String = Form_Schema_Elec.My_Form_Parametre.ComboBox_trier_bornes.Text
        If str_champ = "Nom bornier" Then str_champ = "Column_Nom_bornier"
        If str_champ = "Commentaire" Then str_champ = "COMMENTAIRE"
        If str_champ = Nothing Then str_champ = ""
        Dim Page As Integer = 0
        Dim tours As Integer = -1
        ' The array's upper bound is RowCount, so there are RowCount + 1 slots: room for the blank
        ' group plus one per row. Slot 0 is the group of rows whose grouping value is blank.
        ' Unused trailing slots stay Nothing and are skipped later.
        Dim str_ref(MyDatagridview.RowCount) As String
        str_ref(0) = ""
        '____________________________________________________
        'remplissage des données 
        If Not str_champ = "" Then
            ' j is the next free slot. Distinct non-blank values are stored in order of first
            ' appearance, so table order follows the grid. Example: the values A, a, B, blank give
            ' str_ref = "", A, B, because "a" matches "A" under Option Compare Text; groups 0, 1
            ' and 2 then go to tables 0, 1 and 2.
            Dim j As Integer = 1
            For i = 0 To MyDatagridview.RowCount - 1
                Dim str_val As String = MyDatagridview.Item(str_champ, i).Value
                ' Not is applied after the comparisons, so this reads as "the value is not blank";
                ' the next test repeats the same check.
                If Not (str_val) = Nothing = True Then
                    If Not (str_val = "") = True Then
                        Dim b_nouveau As Boolean = True
                        For k As Integer = 0 To UBound(str_ref)
                            If str_ref(k) = str_val Then
                                b_nouveau = False
                                Exit For
                            End If
                        Next
                        If b_nouveau = True Then
                            str_ref(j) = str_val
                            j += 1
                        End If
                    End If
                End If
            Next
        End If
        ' Group i owns table i. Tours is set to i * 55 - 1, so the first row of group 2 lands at tours
        ' 110, slot 000. Group 0 starts from -1, so its first row uses slot 000.
        For i = 0 To UBound(str_ref)
            Dim str_borniers As String = str_ref(i)
            'si > 1 alors on met un nouveau page 
            If i > 0 Then
                ' Page advances for every index above 0, even for a Nothing slot, so the group
                ' index and the table index stay equal.
                Page += 1
                '55 valeurs par page 
                tours = Page * 55 - 1
            End If
            ' Nothing slots are skipped, but slot 0 ("") is processed, so rows with a blank
            ' grouping value are placed as group 0.
            If str_borniers IsNot Nothing Then
                ' Each group rescans the whole grid, so the row tests run once per group for every
                ' row.
                For t As Integer = 0 To MyDatagridview.RowCount - 1
                    Dim str_info As String = ""
                    ' With no grouping column, str_info stays "" for every row, and all rows fall
                    ' into group 0, starting at table 0.
                    If Not str_champ = "" Then
                        str_info = MyDatagridview.Item(str_champ, t).Value
                        If Not str_info = Nothing Then
                        Else
                            str_info = ""
                        End If
                    End If
                    If str_borniers = str_info Then
                        ' Gray rows are folio headers in the first pass. They are never placed and
                        ' were never added to the report.
                        If Not (MyDatagridview.Item("NOM_DEPART", t).Style.BackColor = System.Drawing.Color.Gray) = True Then
                            If Not (MyDatagridview.Item("CABLE", t).Value = "") Or Not (MyDatagridview.Item("CABLE", t).Value = Nothing) Then

                                'tous les gaine présent dans le tag gaine 
                                tours = tours + 1
                                ' Past 54 the table index is recomputed from the running counter,
                                ' so a group with more than 55 rows continues into the next table.
                                ' Example: group 1 starts at tours 54, and its first row gets
                                ' tours 55, table 1, slot 000. Its 56th row gets tours 110, which
                                ' is table 2, slot 000.
                                If tours > 54 Then Page = Math.Floor(tours / 55)
                                ' Math.Floor returns a Double that is stored in the Integer Page.
                                ' ordre_tour holds the slot as text, and the numeric comparisons
                                ' below convert it back. Example: tours 112 with Page 2 gives "2".
                                Dim ordre_tour As String = tours - (Page * 55)
                                ' The slot is padded to three digits: 2 becomes "002" and 42
                                ' becomes "042". With 55 slots per table, only 000 to 054 are
                                ' produced.
                                If ordre_tour < 10 Then : ordre_tour = "00" & ordre_tour
                                ElseIf ordre_tour < 100 Then : ordre_tour = "0" & ordre_tour
                                ElseIf ordre_tour < 1000 Then : ordre_tour = ordre_tour
                                End If
                                ' This is the tag of the target attribute in the table block, for
                                ' example "BORNIER_002". It is matched case-insensitively further
                                ' down.
                                Dim att As String = "BORNIER" & "_" & ordre_tour
                                Dim Str_tag_gaine As String = MyDatagridview.Item("NOM_DEPART", t).Value
                                Dim Str_tag_descr As String = MyDatagridview.Item("DESCRIPTION", t).Value
                                Dim Str_tag_Type_cable As String = MyDatagridview.Item("TYPE_CABLE", t).Value
                                Dim Str_tag_cable As String = MyDatagridview.Item("CABLE", t).Value
                                Dim Longueur As String = MyDatagridview.Item("LONGUEUR", t).Value
                                Dim Str_repere As String = MyDatagridview.Item("REPERE", t).Value
                                Dim Str_repere_Raccordement As String = MyDatagridview.Item("REPERE_RACCORDEMENT", t).Value
                                '_________________________________________________________________________________________________
                                If Not Str_tag_descr = Nothing Then
                                    ' Only the local copy loses its "#" characters. The grid cell
                                    ' keeps them, so the report entry built from the grid still
                                    ' matches when it is removed.
                                    Str_tag_descr = Str_tag_descr.ToString.Replace("#", "")
                                End If
                                'bornier --- repere_raccordement ----------- tag_gaine --- cable --- type cable --- repere --- description    (attribut  borniers)
                                Dim Str_attribut_bornier As String = str_borniers & " " & Str_repere_Raccordement & " " & "-------------" & " " & Str_tag_gaine & " " & "-" & " " & Str_tag_cable & " " & "-" & " " & Str_tag_Type_cable & " " & "-" & " " & Str_repere & " " & "-" & " " & Str_tag_descr

                                If Str_attribut_bornier = Nothing Then Str_attribut_bornier = ""
                                ' ref_borne counts the DRANERO_BORNIERS tables met during this
                                ' scan. It restarts for every row, so the table that receives the
                                ' row depends only on Page.
                                Dim ref_borne As Integer = -1
                                ' One transaction is opened per placed row. It scans the whole
                                ' model space and is committed before the next row, so the cost
                                ' grows with rows times entities.
                                Using objStartTrans As Transaction = db.TransactionManager.StartTransaction()
                                    Using acBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                                        Using acBlkTblRec As BlockTableRecord = objStartTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                                            Using oEnt As BlockTableRecordEnumerator = acBlkTblRec.GetEnumerator()
                                                While oEnt.MoveNext()
                                                    ' An error on any single entity is swallowed and the
                                                    ' scan moves on. If the row's slot is never written,
                                                    ' the row simply stays in the report.
                                                    Try
                                                        Dim Oid As ObjectId = oEnt.Current
                                                        ' The extra arguments skip erased objects and open
                                                        ' entities even on locked layers, so tables on a
                                                        ' locked layer are still written.
                                                        Using tablerecord As DBObject = Oid.GetObject(OpenMode.ForWrite, False, True)
                                                            Dim str As String = ""
                                                            Try
                                                                str = tablerecord.GetType.Name
                                                            Catch
                                                            End Try
                                                            ' The exact runtime type name is compared, so only
                                                            ' objects whose class is BlockReference itself are
                                                            ' considered, not derived classes with other names.
                                                            If str = "BlockReference" Then
                                                                Using selEntity As BlockReference = tablerecord
                                                                    'définir si c'est un schéma dans un JDB ou dans une zone ou un fichier complémentaire 
                                                                    'position > 0 SI JDB sinon si zone > position_debut_ Complémentaire 
                                                                    Dim varX As Double = selEntity.Position(0)
                                                                    ' The same X threshold is used by
                                                                    ' efface_all_valeur_SCHEMA_BORNIER, so the tables
                                                                    ' that get written are the same ones that were
                                                                    ' cleared.
                                                                    If varX >= Form_Schema_Elec.Double_debut_schema Then

                                                                        Dim Str_TRUE_NAME As String = ""
                                                                        Using Class_teigha As New Class_DRANERO_Teigha
                                                                            ' The block name is taken from
                                                                            ' Str_True_Name_Bloc_Dynamique rather than from the
                                                                            ' reference itself. The clearing routines use the
                                                                            ' same helper, so both sides recognise the same
                                                                            ' tables.
                                                                            Str_TRUE_NAME = Class_teigha.Str_True_Name_Bloc_Dynamique(db, objStartTrans, selEntity)
                                                                        End Using
                                                                        If Str_TRUE_NAME = "DRANERO_BORNIERS" Then
                                                                            ref_borne += 1
                                                                            ' Tables are counted in model-space enumeration
                                                                            ' order, not by their position in the drawing. The
                                                                            ' zero-based Page-th DRANERO_BORNIERS block
                                                                            ' receives the row.
                                                                            If ref_borne = Page Then
                                                                                ' Every attribute of the chosen table is visited,
                                                                                ' but only the slot attribute and REPERE are
                                                                                ' changed.
                                                                                For k As Integer = 0 To selEntity.AttributeCollection.Count - 1
                                                                                    Using attref As AttributeReference = selEntity.AttributeCollection(k).GetObject(OpenMode.ForWrite, False, True)

                                                                                        If attref.Tag = att Then
                                                                                            If Not Str_attribut_bornier = Nothing Then
                                                                                                attref.TextString = Str_attribut_bornier
                                                                                                ' A row is removed from the report only when its
                                                                                                ' slot attribute exists. If there is no Page-th
                                                                                                ' table, or the table lacks that tag, the row stays
                                                                                                ' listed.
                                                                                                Modifier_str_message_fin_traitement(MyDatagridview, Str_message_fin_traitement, t)
                                                                                            End If

                                                                                        Else
                                                                                            ' REPERE receives the group value each time a row
                                                                                            ' lands in this table. For group 0 that value is
                                                                                            ' blank.
                                                                                            If attref.Tag = "REPERE" Then : attref.TextString = str_borniers
                                                                                            End If
                                                                                        End If

                                                                                    End Using
                                                                                Next

                                                                            End If

                                                                        End If


                                                                    End If
                                                                End Using
                                                            End If

                                                        End Using

                                                    Catch
                                                    End Try
                                                End While
                                            End Using
                                        End Using
                                    End Using
                                    ' Committing per row means that rows already written stay in
                                    ' the drawing even if a later row fails.
                                    objStartTrans.Commit()
                                End Using

                            End If
                        End If
                    End If
                Next
            End If
        Next
        '_________________________________________________________________________________________________
        If Not Str_message_fin_traitement = "" Then
            ' The summary appears only when some rows were not placed and the form's suppression
            ' flag is off.
            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                MsgBox("Pour information impossible de mettre à jour le BORNIER pour les lignes suivantes : " & vbNewLine & Str_message_fin_traitement, vbInformation, "DRANERO-BrasaNix")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the entry in the same format as the report loop, reading the current cell values,
    ''' and removes every occurrence of it. If those cells changed after the report was built,
    ''' nothing matches and the entry remains.
    ''' </summary>
    Private Sub Modifier_str_message_fin_traitement(MyDatagridview As DataGridView, ByRef str_message_fin_traitement As String, i As Integer)
        str_message_fin_traitement = str_message_fin_traitement.Replace(vbNewLine & "Ligne " & i & " - " & MyDatagridview.Item("NOM_DEPART", i).Value & " - " & MyDatagridview.Item("DESCRIPTION", i).Value & " - " & MyDatagridview.Item("REPERE", i).Value, "")

    End Sub
    ''' <summary>
    ''' Removes an entry of the form newline, "Ligne i - ", then Column_DESCRIPTION. If no entry
    ''' matches, the message is left unchanged.
    ''' </summary>
    Private Sub Modifier_str_message_fin_traitement_NOMENCLATURE(MyDatagridview As DataGridView, ByRef str_message_fin_traitement As String, i As Integer)
        str_message_fin_traitement = str_message_fin_traitement.Replace(vbNewLine & "Ligne " & i & " - " & MyDatagridview.Item("Column_DESCRIPTION", i).Value, "")

    End Sub

    ''' <summary>
    ''' Blanks every attribute of every DRANERO_CARNET_CABLES block whose X is at or beyond
    ''' Double_debut_schema; other blocks are left alone.
    ''' </summary>
    Private Sub efface_all_valeur_carnet_cables(db As Database)
        Using objStartTrans As Transaction = db.TransactionManager.StartTransaction()
            Using acBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Using acBlkTblRec As BlockTableRecord = objStartTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    Using oEnt As BlockTableRecordEnumerator = acBlkTblRec.GetEnumerator()
                        ' Each entity is handled inside its own Try, so one unreadable object does
                        ' not stop the blanking of the others.
                        While (oEnt.MoveNext)
                            Try
                                Dim Oid As ObjectId = oEnt.Current
                                Using tablerecord As DBObject = objStartTrans.GetObject(Oid, OpenMode.ForWrite, False, True)
                                    Dim str As String = ""
                                    Try
                                        str = tablerecord.GetType.Name
                                    Catch
                                    End Try
                                    If str = "BlockReference" Then
                                        Using tablerecor As BlockReference = tablerecord
                                            'définir si c'est un schéma dans un JDB ou dans une zone ou un fichier complémentaire 
                                            'position > 0 SI JDB sinon si zone > position_debut_ Complémentaire 
                                            Dim varX As Double = tablerecor.Position(0)
                                            ' Tables left of Double_debut_schema keep their
                                            ' values. The filling routines use the same threshold,
                                            ' so only tables that can be refilled are blanked.
                                            If varX >= Form_Schema_Elec.Double_debut_schema Then

                                                Dim Str_TRUE_NAME As String = ""
                                                Using Class_teigha As New Class_DRANERO_Teigha
                                                    Str_TRUE_NAME = Class_teigha.Str_True_Name_Bloc_Dynamique(db, objStartTrans, tablerecor)
                                                End Using

                                                If Str_TRUE_NAME = "DRANERO_CARNET_CABLES" Then

                                                    ' The entity is reopened through its id for writing
                                                    ' before its attributes are blanked one by one.
                                                    Using btr_bloc As BlockReference = Oid.GetObject(OpenMode.ForWrite, False, True)
                                                        For i = 0 To btr_bloc.AttributeCollection.Count - 1
                                                            Using att As AttributeReference = btr_bloc.AttributeCollection(i).GetObject(OpenMode.ForWrite, False, True)
                                                                att.TextString = ""
                                                            End Using
                                                        Next
                                                    End Using

                                                End If


                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch
                            End Try
                        End While
                    End Using
                End Using
            End Using
            ' One transaction covers the whole scan, so all blanked tables are committed together.
            objStartTrans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Same as efface_all_valeur_carnet_cables, for DRANERO_NOMENCLATURE blocks.
    ''' </summary>
    Private Sub efface_all_valeur_NOMENCLATURE(db As Database)
        Using objStartTrans As Transaction = db.TransactionManager.StartTransaction()
            Using acBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Using acBlkTblRec As BlockTableRecord = objStartTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    Using oEnt As BlockTableRecordEnumerator = acBlkTblRec.GetEnumerator()
                        While (oEnt.MoveNext)
                            Try
                                Dim Oid As ObjectId = oEnt.Current
                                Using tablerecord As DBObject = objStartTrans.GetObject(Oid, OpenMode.ForWrite, False, True)
                                    Dim str As String = ""
                                    Try
                                        str = tablerecord.GetType.Name
                                    Catch
                                    End Try
                                    If str = "BlockReference" Then
                                        Using tablerecor As BlockReference = tablerecord
                                            'définir si c'est un schéma dans un JDB ou dans une zone ou un fichier complémentaire 
                                            'position > 0 SI JDB sinon si zone > position_debut_ Complémentaire 
                                            Dim varX As Double = tablerecor.Position(0)
                                            If varX >= Form_Schema_Elec.Double_debut_schema Then

                                                Dim Str_TRUE_NAME As String = ""
                                                Using Class_teigha As New Class_DRANERO_Teigha
                                                    Str_TRUE_NAME = Class_teigha.Str_True_Name_Bloc_Dynamique(db, objStartTrans, tablerecor)
                                                End Using

                                                ' The type test, X threshold and name lookup are the
                                                ' same as in the other clearing routines; only the
                                                ' name compared here differs.
                                                If Str_TRUE_NAME = "DRANERO_NOMENCLATURE" Then

                                                    Using btr_bloc As BlockReference = Oid.GetObject(OpenMode.ForWrite, False, True)
                                                        For i = 0 To btr_bloc.AttributeCollection.Count - 1
                                                            Using att As AttributeReference = btr_bloc.AttributeCollection(i).GetObject(OpenMode.ForWrite, False, True)
                                                                att.TextString = ""
                                                            End Using
                                                        Next
                                                    End Using

                                                End If


                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch
                            End Try
                        End While
                    End Using
                End Using
            End Using
            ' The single commit covers every DRANERO_NOMENCLATURE table blanked in this scan.
            objStartTrans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Same as efface_all_valeur_carnet_cables, for DRANERO_BORNIERS blocks. It is called before
    ''' each terminal-block update.
    ''' </summary>
    Private Sub efface_all_valeur_SCHEMA_BORNIER(db As Database)
        Using objStartTrans As Transaction = db.TransactionManager.StartTransaction()
            Using acBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Using acBlkTblRec As BlockTableRecord = objStartTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    Using oEnt As BlockTableRecordEnumerator = acBlkTblRec.GetEnumerator()
                        While (oEnt.MoveNext)
                            Try
                                Dim Oid As ObjectId = oEnt.Current
                                Using tablerecord As DBObject = objStartTrans.GetObject(Oid, OpenMode.ForWrite, False, True)
                                    Dim str As String = ""
                                    Try
                                        str = tablerecord.GetType.Name
                                    Catch
                                    End Try
                                    If str = "BlockReference" Then
                                        Using tablerecor As BlockReference = tablerecord
                                            'définir si c'est un schéma dans un JDB ou dans une zone ou un fichier complémentaire 
                                            'position > 0 SI JDB sinon si zone > position_debut_ Complémentaire 
                                            Dim varX As Double = tablerecor.Position(0)
                                            If varX >= Form_Schema_Elec.Double_debut_schema Then

                                                Dim Str_TRUE_NAME As String = ""
                                                Using Class_teigha As New Class_DRANERO_Teigha
                                                    Str_TRUE_NAME = Class_teigha.Str_True_Name_Bloc_Dynamique(db, objStartTrans, tablerecor)
                                                End Using

                                                ' Mise_a_jour_SCHEMA_BORNIER calls this before
                                                ' writing any row, so that slots left empty by the
                                                ' new run show blank rather than old text.
                                                If Str_TRUE_NAME = "DRANERO_BORNIERS" Then

                                                    Using btr_bloc As BlockReference = Oid.GetObject(OpenMode.ForWrite, False, True)
                                                        For i = 0 To btr_bloc.AttributeCollection.Count - 1
                                                            Using att As AttributeReference = btr_bloc.AttributeCollection(i).GetObject(OpenMode.ForWrite, False, True)
                                                                att.TextString = ""
                                                            End Using
                                                        Next
                                                    End Using

                                                End If


                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch
                            End Try
                        End While
                    End Using
                End Using
            End Using
            ' This commit must happen before the update opens its per-row transactions, which is
            ' why the clearing runs as its own transaction.
            objStartTrans.Commit()
        End Using
    End Sub

#End Region

#Region "Routine reperage element schema"
    ''' <summary>
    ''' Numbers one kind of schema element. The definitions for the kind are loaded into a temporary
    ''' grid, and the drawing's blocks are collected into a second grid. That list is filtered by
    ''' the visibility names set on the parameter form for the kind. The routine then hands the list
    ''' to the numbering routine chosen by the kind and passes the result to
    ''' Save_description_bloc_attributs_carnet_cable.
    ''' </summary>
    Public Sub Reperer_Elements(ByRef db As Database, Str_Type_element As Type_element_a_reperer, Optional ByVal RadioButton_lettre As RadioButton = Nothing, Optional ByVal CheckBox_folio As CheckBox = Nothing, Optional ByVal TextBox_Texte As TextBox = Nothing, Optional ByVal RadioButton_numero As RadioButton = Nothing)

        ' Prot_Sous_JDB is handled as Protections for collection, filtering and the final save.
        ' The flag only changes which numbering routine runs. Str_Type_element is ByVal, so the
        ' caller's value is not altered.
        Dim bool_protection_sous_jdb As Boolean = False
        If Str_Type_element = Type_element_a_reperer.Prot_Sous_JDB Then
            Str_Type_element = Type_element_a_reperer.Protections
            bool_protection_sous_jdb = True
        End If
        ' Create the receiving datagridview
        Dim DatagridView_Variable_bloc_DRANERO_Elements As New DataGridView
        ' The grids are never shown. AllowUserToAddRows is off so that no blank new-row
        ' placeholder is counted as data.
        DatagridView_Variable_bloc_DRANERO_Elements.AllowUserToAddRows = False
        ' Add columns
        DatagridView_Variable_bloc_DRANERO_Elements.Columns.Add("Column_Name", "Column_Name")
        ' These column names are looked up by name in other routines, so renaming one here breaks
        ' those lookups.
        DatagridView_Variable_bloc_DRANERO_Elements.Columns.Add("Column_Attribut", "Column_Attribut")
        DatagridView_Variable_bloc_DRANERO_Elements.Columns.Add("Column_Description", "Column_Description")
        DatagridView_Variable_bloc_DRANERO_Elements.Columns.Add("Column_Liste", "Column_Liste")
        '********************************************************************
        Dim Obj_Class_Fichier_ini As New Class_Fichier_Ini
        ' Open Fichier ini et import des données 
        Obj_Class_Fichier_ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-REPERE-ELEMENTS", DatagridView_Variable_bloc_DRANERO_Elements)
        'ajouter dans le datagridview les données par rapport à l'element sélectionner ( type dessin )
        Ajouter_datagridview_varible_bloc_DRANERO_Elements(DatagridView_Variable_bloc_DRANERO_Elements, Str_Type_element)

        ' The handle column is created with the name "Column_HANDEL" and the header
        ' "Column_HANDLE". Cells must be read by the name, not the header.
        Dim datagridview_Bloc_dessin As New DataGridView
        datagridview_Bloc_dessin.AllowUserToAddRows = False
        ' Add columns
        datagridview_Bloc_dessin.Columns.Add("Column_HANDEL", "Column_HANDLE")
        datagridview_Bloc_dessin.Columns.Add("Column_X", "Column_X")
        datagridview_Bloc_dessin.Columns.Add("Column_Y", "Column_Y")
        datagridview_Bloc_dessin.Columns.Add("Column_Repere", "Column_Repere")
        datagridview_Bloc_dessin.Columns.Add("Column_Nom", "Column_Nom")
        datagridview_Bloc_dessin.Columns.Add("Column_Equivalence", "Column_Equivalence")
        datagridview_Bloc_dessin.Columns.Add("Column_Visibilite", "Column_Visibilite")

        'Selection de la liste des blocs 
        'remplissage du datagridview 
        'Valeur x,y bloc : Column_X et Column_y
        'Handle : Column_HANDEL
        'Valeur attribut actif : Column_repere
        '___________________________________________________________________________________


        Teigha_Creation_datagriview_liste_bloc(db, DatagridView_Variable_bloc_DRANERO_Elements, datagridview_Bloc_dessin, Str_Type_element)

        'effacer en fc de la visiblité 
        If Str_Type_element = Type_element_a_reperer.Bornes Then
            ' Only these six kinds have a visibility filter from the parameter form. Every other
            ' kind keeps every collected block.
            Effacer_bloc_en_fonction_visiblite(Form_Schema_Elec.My_Form_Parametre.ListBox_repere_Bornes, datagridview_Bloc_dessin)
            'BORNES TYPE 2
        ElseIf Str_Type_element = Type_element_a_reperer.Bornes_Type_2 Then
            Effacer_bloc_en_fonction_visiblite(Form_Schema_Elec.My_Form_Parametre.ListBox_repere_bornes_type_2, datagridview_Bloc_dessin)
            'PROTECTIONS
        ElseIf Str_Type_element = Type_element_a_reperer.Protections Then
            Effacer_bloc_en_fonction_visiblite(Form_Schema_Elec.My_Form_Parametre.ListBox_REPERE_PROTECTION, datagridview_Bloc_dessin)
            'TELERUPTEUR
        ElseIf Str_Type_element = Type_element_a_reperer.Telerupteur Then
            Effacer_bloc_en_fonction_visiblite(Form_Schema_Elec.My_Form_Parametre.ListBox_repere_telerupteur, datagridview_Bloc_dessin)
            'CONTACTEURS
        ElseIf Str_Type_element = Type_element_a_reperer.Contacteur Then
            Effacer_bloc_en_fonction_visiblite(Form_Schema_Elec.My_Form_Parametre.ListBox_repere_contacteurs, datagridview_Bloc_dessin)
            'BOBINE_MX
        ElseIf Str_Type_element = Type_element_a_reperer.Bobine_MX Then
            Effacer_bloc_en_fonction_visiblite(Form_Schema_Elec.My_Form_Parametre.ListBox_repere_bobine_mx, datagridview_Bloc_dessin)
        End If
        ' Element numbering that depends on the JDB runs only for Prot_Sous_JDB and replaces every
        ' other numbering path.
        If bool_protection_sous_jdb = True Then
            Reperer_Protections_en_fonction_JDB(datagridview_Bloc_dessin)
        Else
            If Str_Type_element = Type_element_a_reperer.Indice_Folio Then
                Reperer_Indice_folio(datagridview_Bloc_dessin, Str_Type_element)
            ElseIf Str_Type_element = Type_element_a_reperer.Nbre_folios Then
                Reperer_Nombre_folio(datagridview_Bloc_dessin, Str_Type_element)
            ElseIf Str_Type_element = Type_element_a_reperer.Bornes Or Str_Type_element = Type_element_a_reperer.Folios Or Str_Type_element = Type_element_a_reperer.Bornes_Type_2 Then
                Reperer_Par_Numero(datagridview_Bloc_dessin, Str_Type_element)
            Else
                ' The overload taking the form controls handles every remaining kind. The controls
                ' are optional and may arrive as Nothing.
                Reperer_Elements(datagridview_Bloc_dessin, RadioButton_lettre, CheckBox_folio, TextBox_Texte, RadioButton_numero)
            End If

        End If
        'des que je clique sur le bouton 
        Save_description_bloc_attributs_carnet_cable(db, datagridview_Bloc_dessin, DatagridView_Variable_bloc_DRANERO_Elements, Str_Type_element)
    End Sub

#End Region

End Class
