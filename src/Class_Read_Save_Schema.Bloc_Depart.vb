' Fills rows of the departs grid from block references in the drawing's model space, and writes
' one row back to its depart block, finding each block by its handle.
' Insere_dans_datagridview_departs_BLOC_DEPART adds a new row and reads the depart attributes into
' it. The accessory, upstream and after-protection inserters then attach their block to the grid's
' last row, so a depart has to be inserted before the blocks that go with it.
' Bloc_Depart_Save_Attribut writes the same cells that Bloc_Depart_Read_Attribut fills. Multi-part
' text is split into numbered attributes on save and joined back with " # " on read. Option
' Compare Text makes every string "=" here case-insensitive, including the tag, handle, type-name
' and protection-type tests.
Option Compare Text
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Interaction

Imports EXCEL = Microsoft.Office.Interop.Excel
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports DordeZa.Teigha_Tools_Functions
Imports Teigha.Colors
Imports Teigha.GraphicsInterface
Imports Teigha.GraphicsSystem
Imports TD = Teigha
Imports DordeZa.General_Excel_Functions
Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

#Region " Propriétés "

#End Region

#Region " Fonctions Publiques "


#End Region
    'Lecture du contenu des blocs Depart et des blocs Accessoire_protection et Amont_RAC
#Region " READ ATTRIBUTS SAVE BLOCS dans Datagridview SCHEMA ELECTRIQUE PRINCIPAL "

#Region " Blocs SCHEMA PRINCIPAL"
    ''' <summary>
    ''' Attaches an accessory-protection block (row i of the element list) to a departs row, then
    ''' reads that block's own attributes into the same row. The target is the grid's last row,
    ''' which is the row the most recent depart insert added, unless Int_row_optionnal names another
    ''' row. An empty grid leaves without doing anything.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_ACCESSOIRE_PROTECTION(ByVal db As Database,
    ByRef DataGridView_Departs As DataGridView,
    ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer, Optional ByVal Int_row_optionnal As Integer = -1)
        ' With On Error Resume Next, a failing step, such as a missing column or an unknown row
        ' index, is skipped and the next statement still runs. The method never raises to its
        ' caller.
        On Error Resume Next
        Using Class_BDD As New Class_BD_Schema()
            ' RowCount - 1 is the last row. With 3 rows the target is row 2. With no rows it is
            ' -1, and the sub exits.
            Dim Int_Row As Integer = DataGridView_Departs.RowCount - 1
            If Int_Row < 0 Then Exit Sub
            ' -1 is the "not given" value of the optional parameter, so any other value, including
            ' 0, replaces the last-row default.
            If Not Int_row_optionnal = -1 Then Int_Row = Int_row_optionnal
            ' The handle is stored in the grid first because the attribute read that follows looks
            ' the block up by this handle.
            DataGridView_Departs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_Row).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
            DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_Row).Value = My_DataGridView_Liste_Element.Item("Column_VISIBLITE", i).Value
            ' When CheckBox_BD_Unifiliare is checked, TYPE_PROTECTION is left as it is.
            If Not Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked Then
                ' A protection type already in the row is kept, so only the first attached block
                ' that reaches this point with an empty cell sets it.
                If DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value = Nothing Then
                    DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value = Class_BDD.Str_Retourne_type_protection(My_DataGridView_Liste_Element.Item("Column_Nom", i).Value) 'choix automatique phase/neutre 
                End If
            End If
            ' The handle is read back from the cell just written instead of from the list grid.
            ' Both hold the same value.
            Bloc_ACCESSOIRE_PROTECTION_Read_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_Row).Value)
        End Using
    End Sub

    ''' <summary>
    ''' Attaches an upstream (AMONT_RAC) block to the last departs row by copying its handle and
    ''' visibility, and may set TYPE_PROTECTION as the accessory inserter does. No attribute read
    ''' follows, and there is no row override.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_AMONT_RAC(ByVal db As Database,
   ByRef DataGridView_Departs As DataGridView,
   ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer)
        ' Errors are skipped statement by statement here too, so a bad column name or index does
        ' not stop the method.
        On Error Resume Next
        Using Class_BDD As New Class_BD_Schema()
            Dim Int_Row As Integer = DataGridView_Departs.RowCount - 1
            If Int_Row < 0 Then Exit Sub
            ' With no row override, this block always goes on the last row, which is the depart
            ' added most recently.
            DataGridView_Departs.Item("HANDLE_AMONT_RAC", Int_Row).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
            DataGridView_Departs.Item("AMONT_RAC", Int_Row).Value = My_DataGridView_Liste_Element.Item("Column_VISIBLITE", i).Value
            If Not Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked Then
                If DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value = Nothing Then
                    DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value = Class_BDD.Str_Retourne_type_protection(My_DataGridView_Liste_Element.Item("Column_Nom", i).Value) 'choix automatique phase/neutre 
                End If
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Attaches an after-protection block to the last departs row, may fill TYPE_PROTECTION, then
    ''' reads the block's attributes. It has no On Error Resume Next, so exceptions from the grid or
    ''' from the attribute read reach the caller.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_APRES_PROTECTION(ByVal db As Database,
        ByRef DataGridView_Departs As DataGridView,
        ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer)
        ' The Class_BD_Schema instance lives only for this call and is disposed when the Using
        ' block ends, including on the early Exit Sub.
        Using Class_BDD As New Class_BD_Schema()
            Dim Int_Row As Integer = DataGridView_Departs.RowCount - 1
            If Int_Row < 0 Then Exit Sub
            DataGridView_Departs.Item("HANDLE_APRES_PROT", Int_Row).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
            DataGridView_Departs.Item("APRES_PROT", Int_Row).Value = My_DataGridView_Liste_Element.Item("Column_VISIBLITE", i).Value
            If Not Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked Then
                If DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value = Nothing Then
                    DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value = Class_BDD.Str_Retourne_type_protection(My_DataGridView_Liste_Element.Item("Column_Nom", i).Value) 'choix automatique phase/neutre 
                End If
            End If
            ' Runs after the TYPE_PROTECTION step, so the attribute read sees the row with its
            ' protection type already filled.
            Bloc_APRES_PROTECTION_Read_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_APRES_PROT", Int_Row).Value)
        End Using
    End Sub
    ''' <summary>
    ''' Starts a new departs row for a depart block and fills it from the block's attributes. The
    ''' other Insere_dans_datagridview_departs_* methods rely on this row being the grid's last one.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_DEPART(ByVal db As Database,
  ByRef DataGridView_Departs As DataGridView,
  ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer)

        ' Rows.Add returns the index of the new row. That index is used in place of RowCount - 1,
        ' so the row is addressed directly.
        Dim Int_Row As Integer = DataGridView_Departs.Rows.Add()
        DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
        ' The read fills NOM_DEPART, cable, power, length, description, comment and reference
        ' cells of this row, matched by attribute tag.
        Bloc_Depart_Read_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value)
    End Sub


#End Region

    ''' <summary>
    ''' Builds a terminal name from TextBox_Conception_Auto_Bornes_et_BAES. When
    ''' CheckBox_BD_Unifiliare is checked, a suffix chosen by protection type is appended. Each
    ''' suffix is two higher than the one Str_nom_borne gives for the same type. Example: text "X"
    ''' with "Tri" gives "X #5".
    ''' </summary>
    Public Function Str_nom_borne_avec_BAES(ByVal type_protection As String) As String
        Dim Str_NomBorne As String = ""
        ' When the checkbox is unchecked, the protection type is ignored and the bare text box
        ' value is returned.
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked Then
            ' Under Option Compare Text, "mono" or "MONO" also match. "Mono" and "Uni+Neutre"
            ' share the same suffix.
            If type_protection = "Mono" Then
                Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes_et_BAES.Text & " #4"
            Else
                If type_protection = "Tétra" Then
                    Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes_et_BAES.Text & " #6"
                Else
                    If type_protection = "Tri" Then
                        Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes_et_BAES.Text & " #5"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes_et_BAES.Text & " #4"
                        Else
                            ' Any other protection type, including an empty string, gets no
                            ' suffix.
                            Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes_et_BAES.Text
                        End If
                    End If
                End If
            End If
        Else
            Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes_et_BAES.Text
        End If
        Return Str_NomBorne
    End Function
    ''' <summary>
    ''' Same selection as Str_nom_borne_avec_BAES, but it uses TextBox_Conception_Auto_Bornes with
    ''' suffixes #2, #4, #3 and #2 for Mono, Tétra, Tri and Uni+Neutre. Example: text "X" with
    ''' "Tétra" gives "X #4". Unknown types and the unchecked case return the text unchanged.
    ''' </summary>
    Public Function Str_nom_borne(ByVal type_protection As String) As String
        Dim Str_NomBorne As String = ""
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked Then
            If type_protection = "Mono" Then
                Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes.Text & " #2"
            Else
                If type_protection = "Tétra" Then
                    Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes.Text & " #4"
                Else
                    If type_protection = "Tri" Then
                        Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes.Text & " #3"
                    Else
                        If type_protection = "Uni+Neutre" Then
                            Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes.Text & " #2"
                        Else
                            Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes.Text
                        End If
                    End If
                End If
            End If
        Else
            Str_NomBorne = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Bornes.Text
        End If
        Return Str_NomBorne
    End Function

#Region " Attributs "

#Region " Bloc DEPART "

    ''' <summary>
    ''' Writes the cells of one departs row into the attributes of the model-space block reference
    ''' whose handle equals Str_Handle. Each attribute is matched by tag against the Class_BD_Schema
    ''' tag names, and tags that match none are left unchanged. The transaction is committed whether
    ''' or not a block was found.
    ''' </summary>
    Public Sub Bloc_Depart_Save_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using acTrans As Transaction = db.TransactionManager.StartTransaction()
            ' db.BlockTableId.GetObject uses the top transaction, which is acTrans here, so the
            ' block table belongs to the same transaction.
            Using acBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)

                Using acBlkTblRec As BlockTableRecord = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    Using Enumerat As BlockTableRecordEnumerator = acBlkTblRec.GetEnumerator
                        ' Walks every entity in model space until the matching handle is found.
                        ' The cost grows with the size of the drawing.
                        While (Enumerat.MoveNext)
                            Try
                                Dim objId As ObjectId = Enumerat.Current
                                ' The fourth argument opens erased objects too, so an erased block
                                ' reference with this handle would still be matched.
                                Using AcadObj As DBObject = acTrans.GetObject(objId, OpenMode.ForWrite, False, True)
                                    Dim Str_type_Objet As String = ""
                                    Try
                                        ' The type name is an exact class-name test, so only
                                        ' objects whose runtime type is BlockReference itself
                                        ' pass. Subclasses have other names.
                                        Str_type_Objet = AcadObj.GetType.Name
                                    Catch
                                    End Try
                                    ' The Try around each entity swallows any exception, so one
                                    ' unreadable entity or a failed write does not stop the
                                    ' search. A failure inside the attribute loop stops the writes
                                    ' to that block only.
                                    If Str_type_Objet = "BlockReference" Then
                                        Using acBlkRef As BlockReference = CType(AcadObj, BlockReference)
                                            ' Handles are compared as hex text, case-insensitively
                                            ' under Option Compare Text.
                                            If acBlkRef.Handle.ToString = Str_Handle Then
                                                ' The same object is opened again for write through
                                                ' its ObjectId so its attribute collection can be
                                                ' changed.
                                                Using acBlkRef_modif As BlockReference = objId.GetObject(OpenMode.ForWrite, False, True)
                                                    Dim Class_Ini As New Class_Fichier_Ini
                                                    ' Attributes are visited in collection order. Each
                                                    ' one is handled independently, so that order does
                                                    ' not affect what is written.
                                                    For j As Integer = 0 To acBlkRef_modif.AttributeCollection.Count - 1
                                                        Using attRef As AttributeReference = acBlkRef_modif.AttributeCollection(j).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Class_BDD As New Class_BD_Schema()
                                                                ' A Class_BD_Schema instance is created and disposed
                                                                ' for every attribute only to read the tag
                                                                ' constants.
                                                                If attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_NOM_DEPART Then
                                                                    attRef.TextString = DataGridView_Departs.Item("NOM_DEPART", Int_Row).Value
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_TYPE_CABLE Then
                                                                    attRef.TextString = DataGridView_Departs.Item("TYPE_CABLE", Int_Row).Value
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_CABLE Then
                                                                    attRef.TextString = DataGridView_Departs.Item("CABLE", Int_Row).Value
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_PUISSANCE Then
                                                                    attRef.TextString = DataGridView_Departs.Item("PUISSANCE", Int_Row).Value
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_LONGUEUR Then
                                                                    attRef.TextString = DataGridView_Departs.Item("LONGUEUR", Int_Row).Value
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_DESCRIPTION1 Then
                                                                    Dim Class_Outils As New Class_Outils
                                                                    ' The three DESCRIPTION attributes each get one
                                                                    ' part, 1, 2 or 3, of the same cell text from
                                                                    ' Couper_Texte_en_3_en_fonction_hastag. The
                                                                    ' COMMENTAIRE and Column_Reference attributes work
                                                                    ' the same way.
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value, 1)
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_DESCRIPTION2 Then
                                                                    Dim Class_Outils As New Class_Outils
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value, 2)
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_DESCRIPTION3 Then
                                                                    Dim Class_Outils As New Class_Outils
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value, 3)
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_COMMENTAIRE1 Then
                                                                    Dim Class_Outils As New Class_Outils
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value, 1)
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_COMMENTAIRE2 Then
                                                                    Dim Class_Outils As New Class_Outils
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value, 2)
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_COMMENTAIRE3 Then
                                                                    Dim Class_Outils As New Class_Outils
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value, 3)
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_REFERENCE2 Then
                                                                    ' Only parts 2 and 3 of Column_Reference have tags
                                                                    ' handled here. No part-1 reference attribute is
                                                                    ' written.
                                                                    Dim Class_Outils As New Class_Outils
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("Column_Reference", Int_Row).Value, 2)
                                                                ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_REFERENCE3 Then
                                                                    Dim Class_Outils As New Class_Outils
                                                                    attRef.TextString = Class_Outils.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Departs.Item("Column_Reference", Int_Row).Value, 3)
                                                                End If
                                                                ' Runs for every attribute, changed or not, so the
                                                                ' text is placed again according to its
                                                                ' justification after the new string is set.
                                                                attRef.AdjustAlignment(db)
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using
                                                ' Handles are unique within a database, so the
                                                ' search stops at the first match. The commit below
                                                ' still runs.
                                                Exit While
                                            End If

                                        End Using

                                    End If
                                End Using
                            Catch ex As System.Exception
                            End Try
                        End While
                    End Using
                End Using
            End Using
            ' Commit is reached on every path that does not throw, making the attribute writes
            ' permanent. If no block matched, it commits a transaction that changed nothing.
            acTrans.Commit()

        End Using
    End Sub
    ''' <summary>
    ''' Reads the attributes of the model-space block reference with handle Str_Handle into one
    ''' departs row, using the same lookup as Bloc_Depart_Save_Attribut but opened for read.
    ''' Multi-part texts are rebuilt in the DESCRIPTION, COMMENTAIRE and Column_Reference cells by
    ''' joining the parts with " # ". This makes the result depend on what the cell already holds.
    ''' </summary>
    Private Sub Bloc_Depart_Read_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)

        Using acTrans As Transaction = db.TransactionManager.StartTransaction()
            ' Everything is opened ForRead, so this transaction makes no changes to the drawing.
            Using acBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)

                Using acBlkTblRec As BlockTableRecord = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    Using Enumerat As BlockTableRecordEnumerator = acBlkTblRec.GetEnumerator
                        While (Enumerat.MoveNext)
                            Try
                                Dim objId As ObjectId = Enumerat.Current
                                ' As in the save method, erased objects are opened too, and each
                                ' entity's exceptions are swallowed by the surrounding Try.
                                Using AcadObj As DBObject = acTrans.GetObject(objId, OpenMode.ForRead, False, True)
                                    Dim Str_type_Objet As String = ""
                                    Try
                                        Str_type_Objet = AcadObj.GetType.Name
                                    Catch
                                    End Try
                                    If Str_type_Objet = "BlockReference" Then
                                        Using acBlkRef As BlockReference = CType(AcadObj, BlockReference)
                                            ' When no entity has this handle, the row keeps only
                                            ' the values set before the call.
                                            If acBlkRef.Handle.ToString = Str_Handle Then
                                                Using acBlkRef_modif As BlockReference = objId.GetObject(OpenMode.ForRead, False, True)
                                                    Dim Class_Ini As New Class_Fichier_Ini
                                                    For j As Integer = 0 To acBlkRef_modif.AttributeCollection.Count - 1
                                                        Using attRef As AttributeReference = acBlkRef_modif.AttributeCollection(j).GetObject(OpenMode.ForRead, False, True)
                                                            ' Attributes with empty text are skipped. An empty
                                                            ' part 1 therefore adds nothing, the " # " from
                                                            ' parts 2 and 3 still marks their slots, and part 3
                                                            ' adds the separator of an empty part 2.
                                                            If Not attRef.TextString = "" Then
                                                                Using Class_BDD As New Class_BD_Schema()

                                                                    ' Single-valued cells (NOM_DEPART, TYPE_CABLE,
                                                                    ' CABLE, PUISSANCE, LONGUEUR) are overwritten.
                                                                    ' Multi-part cells are appended to, so calling this
                                                                    ' twice on the same row duplicates their text.
                                                                    If attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_NOM_DEPART Then
                                                                        DataGridView_Departs.Item("NOM_DEPART", Int_Row).Value = attRef.TextString
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_TYPE_CABLE Then
                                                                        ' The cable type is added to
                                                                        ' Form_Schema_Elec.TYPE_CABLE.Items when it is
                                                                        ' missing, so a value read from the drawing is among
                                                                        ' the listed choices before the cell takes it.
                                                                        ' Contains is an exact list lookup, unlike the "="
                                                                        ' tests.
                                                                        If Not Form_Schema_Elec.TYPE_CABLE.Items.Contains(attRef.TextString) Then
                                                                            Form_Schema_Elec.TYPE_CABLE.Items.Add(attRef.TextString)
                                                                        End If
                                                                        DataGridView_Departs.Item("TYPE_CABLE", Int_Row).Value = attRef.TextString
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_CABLE Then
                                                                        DataGridView_Departs.Item("CABLE", Int_Row).Value = attRef.TextString
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_PUISSANCE Then
                                                                        DataGridView_Departs.Item("PUISSANCE", Int_Row).Value = attRef.TextString
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_REFERENCE3 Then
                                                                        ' Only part 3 of the reference is read. An empty
                                                                        ' cell becomes " # C", and "R" becomes "R # C".
                                                                        If DataGridView_Departs.Item("Column_Reference", Int_Row).Value = "" Then
                                                                            DataGridView_Departs.Item("Column_Reference", Int_Row).Value = " # " & attRef.TextString
                                                                        Else
                                                                            DataGridView_Departs.Item("Column_Reference", Int_Row).Value = DataGridView_Departs.Item("Column_Reference", Int_Row).Value & " # " & attRef.TextString
                                                                        End If
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_DESCRIPTION1 Then
                                                                        ' Part 1 is put in front of whatever the cell holds,
                                                                        ' so it lands first even if parts 2 or 3 came
                                                                        ' earlier in the collection. Example: part 2 "B"
                                                                        ' gives " # B", then part 1 "A" gives "A # B".
                                                                        DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = attRef.TextString & DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_DESCRIPTION2 Then
                                                                        ' An empty cell gets a leading " # " so that part 2
                                                                        ' stays in its slot even when no part 1 has been
                                                                        ' read yet.
                                                                        If DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = "" Then
                                                                            DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = " # " & attRef.TextString
                                                                        Else
                                                                            DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value & " # " & attRef.TextString
                                                                        End If
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_DESCRIPTION3 Then
                                                                        ' When no "#" is present yet, the slot for part 2 is
                                                                        ' added first. Example: with only "A" and part 3
                                                                        ' "C", the cell becomes "A # " and then "A #  # C".
                                                                        If InStr(DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value, "#") = 0 Then DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value & " # "
                                                                        If DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = "" Then
                                                                            DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = " # " & attRef.TextString
                                                                        Else
                                                                            DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value = DataGridView_Departs.Item("DESCRIPTION", Int_Row).Value & " # " & attRef.TextString
                                                                        End If

                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_COMMENTAIRE1 Then
                                                                        ' Same reassembly as DESCRIPTION: part 1 goes in
                                                                        ' front, and parts 2 and 3 are appended after " # ".
                                                                        DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = attRef.TextString & DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_COMMENTAIRE2 Then
                                                                        If DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = "" Then
                                                                            DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = " # " & attRef.TextString
                                                                        Else
                                                                            DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value & " # " & attRef.TextString
                                                                        End If
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_COMMENTAIRE3 Then
                                                                        ' Same empty-part-2 handling as DESCRIPTION.
                                                                        ' Example: from an empty cell, part 3 "C" becomes "
                                                                        ' # ", then " #  # C".
                                                                        If InStr(DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value, "#") = 0 Then DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value & " # "
                                                                        If DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = "" Then
                                                                            DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = " # " & attRef.TextString
                                                                        Else
                                                                            DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value = DataGridView_Departs.Item("COMMENTAIRE", Int_Row).Value & " # " & attRef.TextString
                                                                        End If
                                                                    ElseIf attRef.Tag = Class_BDD.Str_Attributs_BLOC_DEPART_LONGUEUR Then
                                                                        ' LONGUEUR is copied as text, and its value is not
                                                                        ' checked here.
                                                                        DataGridView_Departs.Item("LONGUEUR", Int_Row).Value = attRef.TextString
                                                                    End If
                                                                End Using
                                                            End If
                                                        End Using
                                                    Next
                                                End Using
                                                ' Returning here skips the Commit below. The Using
                                                ' block disposes the transaction uncommitted, which
                                                ' is harmless because nothing was opened for write.
                                                Exit Sub
                                            End If
                                        End Using

                                    End If
                                End Using
                            Catch ex As System.Exception
                            End Try
                        End While
                    End Using
                End Using
            End Using
            ' Reached only when no block reference in model space had the handle. The commit has
            ' no changes to save.
            acTrans.Commit()

        End Using
    End Sub

#End Region

#End Region

#End Region

End Class
