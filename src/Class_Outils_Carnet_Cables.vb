' Builds and edits a cable table held in a DataGridView from a Teigha drawing database. It lists
' block names for pickers, turns model-space block references into table rows from their
' attributes, imports model-space texts into extra columns, flags repeated cable marks, copies
' values from a reference table and writes one edited row back into its block's attributes. The
' link between attribute tags and table columns is a variable list. It is rebuilt for each block
' import and each save, in the grid of a Form_Parametre_Carnet_cables that is never shown: first
' the rows filled from Class_Fichier_Ini, then two built-in default sets. Each row read from a
' block keeps that block's handle in Column_Handel, and the row save finds the block again through
' that value. Under Option Compare Text every VB = and <> between strings here ignores case, which
' covers tag, label, type-name, layer and handle matches; String methods such as Replace, Contains
' and IndexOf keep their own rules.
Option Compare Text
Imports Teigha.DatabaseServices
Imports System.Windows.Forms
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Teigha.GraphicsSystem

''' <summary>
''' Keeps no drawing or grid state between calls: every method takes the grid and database it works
''' on as arguments, and each one that touches the drawing starts and ends its own transaction. The
''' two private fields serve only the Dispose pattern, so an instance can be created for one call
''' and disposed right after.
''' </summary>
Public Class Class_Outils_Carnet_Cables
    Implements IDisposable

    ''' <summary>
    ''' Refills the checked list with the names of pickable block definitions. A record is listed
    ''' when its Bounds has a value, its name contains neither "*" nor "|", and it does not come
    ''' from an external reference. The list is cleared first, so a repeat call replaces the names
    ''' rather than appending them, and every added item starts unchecked.
    ''' </summary>
    Public Sub Liste_Blocks_BD_dans_Checklistbox(ByRef MyCheckdlistbox As CheckedListBox, db As Database)
        MyCheckdlistbox.Items.Clear()

        ' The transaction only reads and is disposed without Commit, which ends it with nothing
        ' written to the drawing.
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using acBlkTbl As BlockTable = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)

                For Each acObjId As ObjectId In acBlkTbl
                    Using block As BlockTableRecord = DirectCast(tr.GetObject(acObjId, OpenMode.ForRead), BlockTableRecord)
                        If block.Bounds.HasValue Then
                            ' A "*" marks names such as *Model_Space, *Paper_Space or anonymous
                            ' block names, none of which are offered.
                            Dim position_etoile As Integer = InStr(block.Name, "*", vbTextCompare)
                            If position_etoile = 0 And block.IsFromExternalReference = False Then
                                ' Names of the form xref|block are dropped here even when
                                ' IsFromExternalReference is False for that record.
                                Dim position_barre As Integer = InStr(block.Name, "|", vbTextCompare)
                                If position_barre = 0 Then
                                    MyCheckdlistbox.Items.Add(block.Name)
                                End If

                            End If
                        End If

                    End Using
                Next

            End Using
        End Using


    End Sub

    ''' <summary>
    ''' Colours the Column_Reperer cell of every row whose mark repeats in another row, sets its
    ''' tooltip to "Doublon" and returns the number of matching ordered pairs, not the number of
    ''' rows. Example with the tenant taken into account: marks W1/TD1, w1/TD1, W2/TD1 give rows 0
    ''' and 1 LightCoral and a return of 2; three rows sharing one mark give 6, since each of the
    ''' three matches the other two.
    ''' </summary>
    Public Function Verifier_Doublon(ByRef ToolStripMenuItem_Verife_doublon As ToolStripMenuItem, ByRef DataGridView_Carnet_Cables As DataGridView, ByVal Bool_Ne_pas_tenir_compte_tenant As Boolean) As Integer
        Dim Int_Nb_Doublon As Integer = 0
        ' With the menu item unchecked nothing is recoloured and 0 is returned.
        If ToolStripMenuItem_Verife_doublon.Checked = True Then

            ' Reset pass: every Column_Reperer cell that is not LightGray goes back to White,
            ' which clears the LightCoral of an earlier run. LightGray cells keep their colour
            ' here but can still be turned LightCoral by the pass below.
            For j = 0 To DataGridView_Carnet_Cables.RowCount - 1
                If DataGridView_Carnet_Cables.Item("Column_Reperer", j).Style.BackColor = Color.LightGray Then
                Else
                    DataGridView_Carnet_Cables.Item("Column_Reperer", j).Style.BackColor = Color.White
                End If

            Next


            ' Every row i is compared with every other row j, so the work grows with the square of
            ' the row count; 1 000 rows mean about a million comparisons. A match colours only row
            ' i; row j gets its own colour when the outer loop reaches it.
            For i = 0 To DataGridView_Carnet_Cables.RowCount - 1
                Dim Str_Value_1 As String = ""
                ' A cell without a value leaves the string empty, so two rows with no mark compare
                ' equal and are flagged as duplicates of each other.
                If DataGridView_Carnet_Cables.Item("Column_Reperer", i).Value <> Nothing Then
                    Str_Value_1 = DataGridView_Carnet_Cables.Item("Column_Reperer", i).Value
                End If
                Dim Str_Value_tenant_1 As String = ""
                ' When Bool_Ne_pas_tenir_compte_tenant is True both tenant strings stay empty and
                ' only the mark decides; otherwise W1 in TD1 and W1 in TD2 are distinct.
                If Bool_Ne_pas_tenir_compte_tenant = False Then
                    If DataGridView_Carnet_Cables.Item("Column_Armoire", i).Value <> Nothing Then
                        Str_Value_tenant_1 = DataGridView_Carnet_Cables.Item("Column_Armoire", i).Value
                    End If
                End If

                For j = 0 To DataGridView_Carnet_Cables.RowCount - 1
                    Dim Str_Value_2 As String = ""
                    If DataGridView_Carnet_Cables.Item("Column_Reperer", j).Value <> Nothing Then
                        Str_Value_2 = DataGridView_Carnet_Cables.Item("Column_Reperer", j).Value
                    End If
                    Dim Str_Value_tenant_2 As String = ""
                    If Bool_Ne_pas_tenir_compte_tenant = False Then
                        If DataGridView_Carnet_Cables.Item("Column_Armoire", j).Value <> Nothing Then
                            Str_Value_tenant_2 = DataGridView_Carnet_Cables.Item("Column_Armoire", j).Value
                        End If
                    End If


                    ' The i <> j test keeps a row from matching itself; under Option Compare Text
                    ' "w1" equals "W1" here.
                    If Str_Value_2 = Str_Value_1 And i <> j And Str_Value_tenant_1 = Str_Value_tenant_2 Then
                        DataGridView_Carnet_Cables.Item("Column_Reperer", i).Style.BackColor = Color.LightCoral

                        DataGridView_Carnet_Cables.Item("Column_Reperer", i).ToolTipText = "Doublon"
                        Int_Nb_Doublon += 1
                    End If

                Next
            Next
        End If
        ' Returns 0 when the check is off, when no mark repeats, and for an empty grid.
        Return Int_Nb_Doublon
    End Function
    ''' <summary>
    ''' Set by the first Dispose so that later calls return at once.
    ''' </summary>
    Private disposed As Boolean = False
    ''' <summary>
    ''' Created around IntPtr.Zero with ownsHandle True; within this class its only use is being
    ''' disposed in Dispose(Boolean).
    ''' </summary>
    Private handle As System.Runtime.InteropServices.SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)
    ''' <summary>
    ''' Runs the disposing path, then tells the runtime not to run a finalizer for this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Overridable so that a derived class can release its own resources; repeated calls do
    ''' nothing, and the handle is disposed only when disposing is True.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposed Then Return
        If disposing Then
            handle.Dispose()
        End If
        disposed = True
    End Sub

    ''' <summary>
    ''' Returns the next label in an alphabetic sequence by changing or extending the last character
    ''' only. Examples: "" gives "A", "A1" gives "A2", "AB" gives "AC", "AZ" gives "AZA". No carry
    ''' ever reaches earlier characters.
    ''' </summary>
    Public Function IncrementString(ByVal strString As String) As String

        Dim strChar As Char
        Dim lngLen As Long
        IncrementString = ""
        ' VB string equality treats Nothing as "", so a Nothing argument also returns "A".
        If strString = "" Then
            IncrementString = "A"
            Exit Function
        End If

        lngLen = Len(strString)
        strChar = Mid(strString, lngLen, 1)
        ' A final Z is never rolled over; a new "A" is appended instead, so "Z" gives "ZA". Under
        ' Option Compare Text a final "z" counts too: "az" gives "azA".
        If strChar = "Z" Then
            strString = strString & "A"
        Else
            ' Otherwise the last character becomes the next character code: "9" becomes ":"
            ' because Asc gives 57 and Chr(58) is a colon.
            strString = Mid(strString, 1, lngLen - 1) & Chr(Asc(strChar) + 1)
        End If
        IncrementString = strString
    End Function

    ''' <summary>
    ''' Uses the same filter as Liste_Blocks_BD_dans_Checklistbox, so both pickers offer the same
    ''' names for one database; the combo list is cleared first.
    ''' </summary>
    Public Sub Liste_Blocks_BD_dans_ComboBox(ByRef MyComboBox As ComboBox, db As Database)
        MyComboBox.Items.Clear()

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using acBlkTbl As BlockTable = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)

                For Each acObjId As ObjectId In acBlkTbl
                    Using block As BlockTableRecord = DirectCast(tr.GetObject(acObjId, OpenMode.ForRead), BlockTableRecord)
                        If block.Bounds.HasValue Then
                            Dim position_etoile As Integer = InStr(block.Name, "*", vbTextCompare)
                            If position_etoile = 0 And block.IsFromExternalReference = False Then
                                Dim position_barre As Integer = InStr(block.Name, "|", vbTextCompare)
                                If position_barre = 0 Then
                                    MyComboBox.Items.Add(block.Name)
                                End If

                            End If
                        End If

                    End Using
                Next

            End Using
        End Using


    End Sub


    ''' <summary>
    ''' Appends one row per attribute definition found in the block definition named Str_nom_bloc,
    ''' with the name compared regardless of case. The three column arguments are positional
    ''' indexes, not names. The grid is not cleared, so a second call adds the same rows again; an
    ''' unknown block name adds nothing.
    ''' </summary>
    Public Sub Importer_attribut_bloc_Datagriview_Liste_variable(ByRef MyDataGridView As DataGridView, db As Database, Str_nom_bloc As String, Int_Column_Attribut As Integer, Int_Column_Name As Integer, Int_Column_Description As Integer)


        Using tr As Transaction = db.TransactionManager.StartTransaction()

            Using acBlkTbl As BlockTable = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)

                For Each acObjId As ObjectId In acBlkTbl
                    Using block As BlockTableRecord = DirectCast(tr.GetObject(acObjId, OpenMode.ForRead), BlockTableRecord)
                        If block.Name = Str_nom_bloc Then
                            ' Opens the record already held in block a second time under the same
                            ' id; its entity ids are then walked.
                            Using btr As BlockTableRecord = DirectCast(tr.GetObject(acObjId, OpenMode.ForRead), BlockTableRecord)

                                For Each id As ObjectId In btr

                                    ' Each entity is read in its own Try: one that cannot be
                                    ' opened or cast is skipped without a message, and rows
                                    ' already added stay.
                                    Try
                                        ' Open the entity.

                                        Using ent_ As DBObject = tr.GetObject(id, OpenMode.ForRead, False, True)

                                            Dim Str_type_objet As String = ""
                                            Try

                                                ' The test is on the runtime type's name, so only
                                                ' objects whose class is exactly AttributeDefinition
                                                ' are taken.
                                                Str_type_objet = ent_.GetType().Name
                                            Catch
                                            End Try
                                            If Str_type_objet = "AttributeDefinition" Then
                                                Dim Attdef As AttributeDefinition = DirectCast(ent_, AttributeDefinition)
                                                Dim Class_Fichier_Ini_2 As New Class_Fichier_Ini
                                                ' ajout nouvelle ligne
                                                Dim Index = MyDataGridView.Rows.Add()
                                                ' The tag, the block's own name and the prompt fill
                                                ' the three chosen columns of the newly appended
                                                ' row.
                                                MyDataGridView.Item(Int_Column_Attribut, Index).Value = Attdef.Tag
                                                MyDataGridView.Item(Int_Column_Name, Index).Value = block.Name
                                                MyDataGridView.Item(Int_Column_Description, Index).Value = Attdef.Prompt

                                            End If
                                        End Using
                                    Catch

                                    End Try

                                Next

                            End Using

                        End If

                    End Using
                Next

            End Using
        End Using


    End Sub
    ''' <summary>
    ''' Adds the 13 default rows for blocks whose name contains ELEM_DEPART. Here NOM_DEPART carries
    ''' the cable mark and TYPE_CABLE the cable type. No row has the label Tenant, so Column_Armoire
    ''' stays empty for these blocks unless rows from the settings list add one. Column_Description
    ''' is only a caption; Column_Liste holds the label on which import and save dispatch.
    ''' </summary>
    Private Sub Ajouter_datagridview_varible_bloc_DRANERO_SCHEMA(ByRef MyDatagridview As DataGridView)

        Dim Index = MyDatagridview.Rows.Add()
        ' DESCRIPTION1 and DESCRIPTION both carry the label Description, and COMMENTAIRE1 and
        ' COMMENTAIRE both carry Commentaire. At import each of them is prepended to the same
        ' cell, and at save each receives the first part of that cell.
        MyDatagridview.Item("Column_Attribut", Index).Value = "DESCRIPTION1"
        MyDatagridview.Item("Column_Name", Index).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index).Value = "Description"
        MyDatagridview.Item("Column_Liste", Index).Value = "Description"

        Dim Index_1 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index_1).Value = "DESCRIPTION2"
        MyDatagridview.Item("Column_Name", Index_1).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index_1).Value = "Description2"
        MyDatagridview.Item("Column_Liste", Index_1).Value = "Description2"

        Dim Index1 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index1).Value = "DESCRIPTION"
        MyDatagridview.Item("Column_Name", Index1).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index1).Value = "Description"
        MyDatagridview.Item("Column_Liste", Index1).Value = "Description"

        Dim Index2 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index2).Value = "TYPE_CABLE"
        MyDatagridview.Item("Column_Name", Index2).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index2).Value = "Type du câble"
        MyDatagridview.Item("Column_Liste", Index2).Value = "Type de câble"

        Dim Index22 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index22).Value = "CABLE"
        MyDatagridview.Item("Column_Name", Index22).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index22).Value = "Section du câble"
        MyDatagridview.Item("Column_Liste", Index22).Value = "Section câble"

        Dim Index3 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index3).Value = "NOM_DEPART"
        MyDatagridview.Item("Column_Name", Index3).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index3).Value = "Repère du circuit"
        MyDatagridview.Item("Column_Liste", Index3).Value = "Repère câble"

        Dim Index5 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index5).Value = "PUISSANCE"
        MyDatagridview.Item("Column_Name", Index5).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index5).Value = "PUISSANCE"
        MyDatagridview.Item("Column_Liste", Index5).Value = "Puissance"

        Dim Index6 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index6).Value = "LONGUEUR"
        MyDatagridview.Item("Column_Name", Index6).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index6).Value = "LONGUEUR"
        MyDatagridview.Item("Column_Liste", Index6).Value = "Longueur"

        Dim Index7 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index7).Value = "COMMENTAIRE1"
        MyDatagridview.Item("Column_Name", Index7).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index7).Value = "COMMENTAIRE1"
        MyDatagridview.Item("Column_Liste", Index7).Value = "Commentaire"

        Dim Index8 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index8).Value = "COMMENTAIRE"
        MyDatagridview.Item("Column_Name", Index8).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index8).Value = "COMMENTAIRE"
        MyDatagridview.Item("Column_Liste", Index8).Value = "Commentaire"

        Dim Index9 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index9).Value = "COMMENTAIRE2"
        MyDatagridview.Item("Column_Name", Index9).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index9).Value = "Commentaire2"
        MyDatagridview.Item("Column_Liste", Index9).Value = "Commentaire2"

        Dim Index10 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index10).Value = "COMMENTAIRE3"
        MyDatagridview.Item("Column_Name", Index10).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index10).Value = "Commentaire3"
        MyDatagridview.Item("Column_Liste", Index10).Value = "Commentaire3"

        Dim Index_3 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index_3).Value = "DESCRIPTION3"
        MyDatagridview.Item("Column_Name", Index_3).Value = "ELEM_DEPART"
        MyDatagridview.Item("Column_Description", Index_3).Value = "Description3"
        MyDatagridview.Item("Column_Liste", Index_3).Value = "Description3"
    End Sub
    ''' <summary>
    ''' Defaults for blocks whose name contains "DRANERO_Repere_cable_T". Here the mark tag is
    ''' REPERE and the type tag is TYPE. ARMOIRE feeds the "Tenant" label, that is Column_Armoire,
    ''' which the duplicate check and the reference import compare.
    ''' </summary>
    Private Sub Ajouter_datagridview_varible_bloc_DRANERO_Carnet_cables(ByRef MyDatagridview As DataGridView)

        ' Fourteen rows, all keyed on the name part DRANERO_Repere_cable_T. The key is matched as
        ' a substring, so a block whose name only contains that text, such as one with a suffix,
        ' also takes these rows.
        Dim Index = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index).Value = "DESCRIPTION1"
        MyDatagridview.Item("Column_Name", Index).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index).Value = "Description"
        MyDatagridview.Item("Column_Liste", Index).Value = "Description"

        Dim Index_1 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index_1).Value = "DESCRIPTION2"
        MyDatagridview.Item("Column_Name", Index_1).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index_1).Value = "Description2"
        MyDatagridview.Item("Column_Liste", Index_1).Value = "Description2"

        Dim Index_0 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index_0).Value = "ARMOIRE"
        MyDatagridview.Item("Column_Name", Index_0).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index_0).Value = "Nom de l'armoire"
        MyDatagridview.Item("Column_Liste", Index_0).Value = "Tenant"

        Dim Index1 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index1).Value = "DESCRIPTION"
        MyDatagridview.Item("Column_Name", Index1).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index1).Value = "Description"
        MyDatagridview.Item("Column_Liste", Index1).Value = "Description"

        Dim Index2 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index2).Value = "TYPE"
        MyDatagridview.Item("Column_Name", Index2).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index2).Value = "Type du câble"
        MyDatagridview.Item("Column_Liste", Index2).Value = "Type de câble"

        Dim Index22 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index22).Value = "CABLE"
        MyDatagridview.Item("Column_Name", Index22).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index22).Value = "Section du câble"
        MyDatagridview.Item("Column_Liste", Index22).Value = "Section câble"

        Dim Index3 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index3).Value = "REPERE"
        MyDatagridview.Item("Column_Name", Index3).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index3).Value = "Repère du circuit"
        MyDatagridview.Item("Column_Liste", Index3).Value = "Repère câble"

        Dim Index5 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index5).Value = "PUISSANCE"
        MyDatagridview.Item("Column_Name", Index5).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index5).Value = "PUISSANCE"
        MyDatagridview.Item("Column_Liste", Index5).Value = "Puissance"

        Dim Index6 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index6).Value = "LONGUEUR"
        MyDatagridview.Item("Column_Name", Index6).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index6).Value = "LONGUEUR"
        MyDatagridview.Item("Column_Liste", Index6).Value = "Longueur"

        Dim Index7 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index7).Value = "COMMENTAIRE"
        MyDatagridview.Item("Column_Name", Index7).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index7).Value = "COMMENTAIRE"
        MyDatagridview.Item("Column_Liste", Index7).Value = "Commentaire"

        Dim Index8 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index8).Value = "COMMENTAIRE1"
        MyDatagridview.Item("Column_Name", Index8).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index8).Value = "COMMENTAIRE1"
        MyDatagridview.Item("Column_Liste", Index8).Value = "Commentaire"

        Dim Index9 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index9).Value = "COMMENTAIRE2"
        MyDatagridview.Item("Column_Name", Index9).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index9).Value = "Commentaire2"
        MyDatagridview.Item("Column_Liste", Index9).Value = "Commentaire2"

        Dim Index10 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index10).Value = "COMMENTAIRE3"
        MyDatagridview.Item("Column_Name", Index10).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index10).Value = "Commentaire3"
        MyDatagridview.Item("Column_Liste", Index10).Value = "Commentaire3"

        Dim Index_3 = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", Index_3).Value = "DESCRIPTION3"
        MyDatagridview.Item("Column_Name", Index_3).Value = "DRANERO_Repere_cable_T"
        MyDatagridview.Item("Column_Description", Index_3).Value = "Description3"
        MyDatagridview.Item("Column_Liste", Index_3).Value = "Description3"
    End Sub

    ''' <summary>
    ''' Appends to DataGridView_Carnet_Cables one row per matching block reference in model space;
    ''' the grid is not cleared here, so rows already present stay. The form is created only to lend
    ''' its DataGridView_Liste_variable as a container for the variable list; it is never shown.
    ''' </summary>
    Public Sub Creation_Carnet_cable(ByVal db As Database, ByRef DataGridView_Carnet_Cables As DataGridView, Bool_en_fonction_layer As Boolean, ByRef Liste_layer As CheckedListBox)
        Dim Form_Parametre_bloc_DRANERO As New Form_Parametre_Carnet_cables
        'liste variable bloc

        Dim Class_Fichier_Ini As New Class_Fichier_Ini

        ' The variable list is built in this order: rows filled by
        ' Function_Open_DATAGRDIVEIW_Fichier_INI_XML, then the DRANERO_Repere_cable_T defaults,
        ' then the ELEM_DEPART defaults. At save the first matching row wins.
        ' Save_description_bloc_attributs_carnet_cable_ROW must therefore build the list in the
        ' same sequence, or values go to other attributes than they were read from.
        Class_Fichier_Ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("CARNET-CABLES-MYBLOC", Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable)

        Ajouter_datagridview_varible_bloc_DRANERO_Carnet_cables(Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable)
        Ajouter_datagridview_varible_bloc_DRANERO_SCHEMA(Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable)
        ' With Bool_en_fonction_layer True only references on a layer checked in Liste_layer are
        ' read; if no layer is checked, no row is added.
        Importer_Datagrdiview_Carnet_cable(DataGridView_Carnet_Cables, db, Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable, Bool_en_fonction_layer, Liste_layer)


        ' Normalisation pass over every row, including those present before this call: cells
        ' without a value get "", while checkbox columns, recognised by their column type name,
        ' keep their value.
        For ligne = 0 To DataGridView_Carnet_Cables.RowCount - 1
            For j = 0 To DataGridView_Carnet_Cables.ColumnCount - 1
                If DataGridView_Carnet_Cables.Item(j, ligne).Value Is Nothing Then
                    If DataGridView_Carnet_Cables.Columns.Item(j).GetType().Name <> "DataGridViewCheckBoxColumn" Then
                        DataGridView_Carnet_Cables.Item(j, ligne).Value = ""
                    End If
                End If


            Next

        Next

        ' The form is disposed once the variable list is no longer needed; the rows it helped fill
        ' are already in the grid.
        Form_Parametre_bloc_DRANERO.Dispose()
    End Sub

    ''' <summary>
    ''' Scans model space for MText and DBText objects and hands each text, with its layer, to
    ''' Importer_texte_dans_datagridivew_carnet_cables, which decides whether it becomes a row. Text
    ''' inside block definitions is not visited.
    ''' </summary>
    Public Sub Creation_Carnet_cable_IMPORTER_TEXTE(ByVal db As Database, ByRef DataGridView_Carnet_Cables As DataGridView, ByVal Dialog_importer_texte As Dialog_Importer_texte)

        Dim bool_existe_texte As Boolean = False
        ' Nb_column is the last column index, not the column count, to suit the inclusive loop
        ' below.
        Dim Nb_column As Integer = DataGridView_Carnet_Cables.Columns.Count - 1
        ' Looks for an existing text column, so that a repeat import reuses the columns instead of
        ' adding them again.
        For i = 0 To Nb_column

            If DataGridView_Carnet_Cables.Columns(i).Name = "Column_IMPORTER_TEXTE" Then
                bool_existe_texte = True
                Exit For
            End If

        Next


        ' The transaction only reads and is never committed.
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using caBlock As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)

                Using btr As BlockTableRecord = DirectCast(tr.GetObject(caBlock(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    ' Each entity is handled in its own Try, so a failure while opening it or
                    ' while adding its row skips that text only, without a message.
                    For Each id As ObjectId In btr
                        Try
                            ' Open the entity.

                            Using ent_ As DBObject = tr.GetObject(id, OpenMode.ForRead, False, True)

                                Dim Str_type_objet As String = ""
                                Try

                                    Str_type_objet = ent_.GetType().Name
                                Catch
                                End Try
                                ' Type names are compared exactly, so subclasses with other names,
                                ' such as AttributeDefinition, are not taken. MText contents go
                                ' through Mise_en_forme_texte first, which turns paragraph breaks
                                ' into "#" for the split option.
                                If Str_type_objet = "MText" Then
                                    ' The two columns are added at the first text found, so a
                                    ' drawing without text leaves the grid's columns unchanged.
                                    If bool_existe_texte = False Then
                                        DataGridView_Carnet_Cables.Columns.Add("Column_IMPORTER_TEXTE", "Texte importé")
                                        DataGridView_Carnet_Cables.Columns.Add("Column_CALQUE_TEXTE", "Calque")
                                        bool_existe_texte = True
                                    End If
                                    Using text_texte As MText = DirectCast(ent_, MText)
                                        Dim Str_texte As String = text_texte.Contents
                                        Str_texte = Mise_en_forme_texte(Str_texte)

                                        Importer_texte_dans_datagridivew_carnet_cables(DataGridView_Carnet_Cables, Str_texte, text_texte.Layer, Dialog_importer_texte)

                                    End Using
                                Else
                                    ' DBText strings are passed as stored, without formatting
                                    ' removal; a "#" typed in one still triggers the split option.
                                    If Str_type_objet = "DBText" Then
                                        If bool_existe_texte = False Then
                                            DataGridView_Carnet_Cables.Columns.Add("Column_IMPORTER_TEXTE", "Texte importé")
                                            DataGridView_Carnet_Cables.Columns.Add("Column_CALQUE_TEXTE", "Calque")
                                            bool_existe_texte = True
                                        End If
                                        Using text_texte As DBText = DirectCast(ent_, DBText)
                                            Dim Str_texte As String = text_texte.TextString


                                            Importer_texte_dans_datagridivew_carnet_cables(DataGridView_Carnet_Cables, Str_texte, text_texte.Layer, Dialog_importer_texte)

                                        End Using

                                    End If

                                End If
                            End Using
                        Catch

                        End Try


                    Next

                End Using

            End Using

        End Using

    End Sub
    ''' <summary>
    ''' Adds at most one row for one text, after four checks in order: the filter string, the layer,
    ''' the duplicate rule and the split option. A text that fails a check leaves no trace in the
    ''' grid.
    ''' </summary>
    Private Sub Importer_texte_dans_datagridivew_carnet_cables(ByRef DataGridView_Carnet_Cables As DataGridView, Str_texte As String, Str_layer As String, Dialog_importer_texte As Dialog_Importer_texte)
        Dim bool_existe_doublon As Boolean = False
        Dim bool_texte_dans_layer As Boolean = False
        Dim bool_tenir_compte_texte As Boolean = False
        'Vérifier que le texte du block soit bien contenu dans le texte de la textebox
        If Dialog_importer_texte.TextBox1.Text <> Nothing Then
            If Dialog_importer_texte.TextBox1.Text <> "" Then
                If Str_texte.ToUpper.Contains(Dialog_importer_texte.TextBox1.Text.ToUpper) Then
                    bool_tenir_compte_texte = True
                Else
                    bool_tenir_compte_texte = False
                End If

            Else
                bool_tenir_compte_texte = True
            End If
        Else
            bool_tenir_compte_texte = True
        End If


        If bool_tenir_compte_texte = True Then
            'Vérifier si le layer est contenu dans la liste des layers à importer
            For i = 0 To Dialog_importer_texte.CheckedListBox_liste_cable.CheckedItems.Count - 1
                If Str_layer = Dialog_importer_texte.CheckedListBox_liste_cable.CheckedItems(i).ToString Then
                    bool_texte_dans_layer = True
                End If


            Next

            ' With CheckBox_doublon unchecked no duplicate test is made. With it checked,
            ' CheckBox_doublon_calques chooses the key: text and layer together, so the same text
            ' on another layer still gets a row, or the text alone, so a text seen on any layer is
            ' skipped.
            If Dialog_importer_texte.CheckBox_doublon_calques.Checked = True Then
                If Dialog_importer_texte.CheckBox_doublon.Checked = True Then
                    'vérifier si les textes ne sont pas en doublons dans le tableau
                    For i = 0 To DataGridView_Carnet_Cables.Rows.Count - 1
                        ' Text and layer are compared as one joined string, e.g. "W1" on layer
                        ' "TD" gives "W1TD". The scan covers every grid row, including block rows
                        ' and rows added earlier in this same run.
                        If DataGridView_Carnet_Cables.Item("Column_IMPORTER_TEXTE", i).Value & DataGridView_Carnet_Cables.Item("Column_CALQUE_TEXTE", i).Value = Str_texte & Str_layer Then
                            'le texte se retrouve déjà dans le tableau
                            bool_existe_doublon = True
                            Exit For
                        End If
                    Next
                End If
            Else
                If Dialog_importer_texte.CheckBox_doublon.Checked = True Then
                    'vérifier si les textes ne sont pas en doublons dans le tableau
                    For i = 0 To DataGridView_Carnet_Cables.Rows.Count - 1
                        If DataGridView_Carnet_Cables.Item("Column_IMPORTER_TEXTE", i).Value = Str_texte Then
                            'le texte se retrouve déjà dans le tableau
                            bool_existe_doublon = True
                            Exit For
                        End If
                    Next
                End If
            End If

            ' A row is added only when no duplicate was found and the layer is checked.
            If bool_existe_doublon = False Then
                If bool_texte_dans_layer = True Then
                    Dim bool_Separer_ligne As Boolean = False
                    ' Splitting happens only when CheckBox1 is checked and the text actually
                    ' contains "#".
                    If Dialog_importer_texte.CheckBox1.Checked = True Then
                        If Str_texte.Contains("#") Then
                            bool_Separer_ligne = True

                        End If
                    End If

                    If bool_Separer_ligne = False Then
                        ' Unsplit case: one new row holds the whole text and its layer.
                        Dim Index = DataGridView_Carnet_Cables.Rows.Add()
                        DataGridView_Carnet_Cables.Item("Column_IMPORTER_TEXTE", Index).Style.BackColor = Color.White
                        DataGridView_Carnet_Cables.Item("Column_IMPORTER_TEXTE", Index).Value = Str_texte
                        DataGridView_Carnet_Cables.Item("Column_CALQUE_TEXTE", Index).Style.BackColor = Color.White
                        DataGridView_Carnet_Cables.Item("Column_CALQUE_TEXTE", Index).Value = Str_layer
                    Else
                        ' Split case, still one row: "CABLE#W1#3G2.5" fills
                        ' Column_IMPORTER_TEXTE_0 with "CABLE", _1 with "W1" and _2 with "3G2.5",
                        ' and the whole text goes to Column_IMPORTER_TEXTE. A trailing "#" gives
                        ' an empty last part, so "A#" fills _0 and _1 with "A" and "". Part
                        ' columns are added on demand and never removed; a row with fewer parts
                        ' leaves the higher ones empty.
                        Dim Str_split As String() = Str_texte.Split("#")
                        Dim Index = DataGridView_Carnet_Cables.Rows.Add()
                        For j = 0 To UBound(Str_split)
                            ' The column collection returns Nothing for an unknown name, which is
                            ' the signal to add the part column.
                            If DataGridView_Carnet_Cables.Columns("Column_IMPORTER_TEXTE_" & j) Is Nothing Then
                                DataGridView_Carnet_Cables.Columns.Add("Column_IMPORTER_TEXTE_" & j, "Importé texte ligne " & j)
                            End If

                            ' The full text and the layer are rewritten on every part pass with
                            ' the same values.
                            DataGridView_Carnet_Cables.Item("Column_IMPORTER_TEXTE", Index).Value = Str_texte
                            DataGridView_Carnet_Cables.Item("Column_IMPORTER_TEXTE_" & j, Index).Style.BackColor = Color.White
                            DataGridView_Carnet_Cables.Item("Column_IMPORTER_TEXTE_" & j, Index).Value = Str_split(j)
                            DataGridView_Carnet_Cables.Item("Column_CALQUE_TEXTE", Index).Style.BackColor = Color.White
                            DataGridView_Carnet_Cables.Item("Column_CALQUE_TEXTE", Index).Value = Str_layer

                        Next

                    End If

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns MText contents into plain text: \P becomes "#", braces are removed, and everything
    ''' from a backslash up to and including the next ";" is dropped. Example:
    ''' "{\fArial|b0;CABLE}\PW1" gives "CABLE#W1". A ";" outside a code is dropped too ("A;B" gives
    ''' "AB"). The toggles \L, \l, \O, \o, \K and \k carry no ";" and are dropped alone; after any
    ''' other backslash with no later ";", the rest of the string is dropped. String.Replace is
    ''' case-sensitive, so only upper-case \P becomes "#".
    ''' </summary>
    Private Function Mise_en_forme_texte(ByVal Str_Texte_model As String) As String
        ' The replacement runs before the scan so that \P is not taken as the start of a
        ' formatting code by the loop below.
        Str_Texte_model = Str_Texte_model.Replace("\P", "#")
        Str_Texte_model = Str_Texte_model.Replace("{", "")
        Str_Texte_model = Str_Texte_model.Replace("}", "")


        Dim Str_texte_retour As String = ""
        ' True while characters are copied; False inside a formatting code, until the next ";".
        Dim bool_selection_car As Boolean = True
        For i = 0 To Str_Texte_model.Length - 1


            If Str_Texte_model(i) = "\" Then
                If i + 1 < Str_Texte_model.Length AndAlso "LlOoKk".IndexOf(Str_Texte_model(i + 1)) >= 0 Then
                    ' Changing i inside the For body makes the loop skip the toggle letter as
                    ' well: "\LW1\l" gives "W1".
                    i += 1
                Else
                    ' Any other backslash starts a code: "\H2.5x;W1" gives "W1", since everything
                    ' up to and including the ";" is dropped.
                    bool_selection_car = False
                End If
            Else

                ' A ";" turns copying back on and is itself never copied.
                If Str_Texte_model(i) = ";" Then
                    bool_selection_car = True
                Else
                    If bool_selection_car = True Then
                        Str_texte_retour = Str_texte_retour & Str_Texte_model(i)
                    End If

                End If


            End If
        Next

        Return Str_texte_retour
    End Function
    ''' <summary>
    ''' For each block reference in model space that passes the layer filter and whose resolved name
    ''' contains the Column_Name of some variable-list row, adds one table row filled from its
    ''' attributes.
    ''' </summary>
    Private Sub Importer_Datagrdiview_Carnet_cable(ByRef DataGridView_Carnet_Cables As DataGridView, database As Database, ByRef DataGridView_Liste_variable As DataGridView, Bool_en_fonction_layer As Boolean, ByRef Liste_layer As CheckedListBox)

        ' This read-only transaction is also handed to Str_True_Name_Bloc_Dynamique and is never
        ' committed.
        Using tr As Transaction = database.TransactionManager.StartTransaction()
            Using caBlock As BlockTable = database.BlockTableId.GetObject(OpenMode.ForRead)

                Using btr As BlockTableRecord = DirectCast(tr.GetObject(caBlock(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    For Each id As ObjectId In btr
                        ' Each entity is handled in its own Try: a failure skips that reference
                        ' without a message, and a row already added for it may stay partly
                        ' filled.
                        Try
                            ' Open the entity.


                            Using ent_ As DBObject = tr.GetObject(id, OpenMode.ForRead, False, True)
                                Dim Str_type_objet As String = ""
                                Try
                                    Str_type_objet = ent_.GetType().Name
                                Catch
                                End Try

                                ' Only objects whose type name is exactly BlockReference are
                                ' considered.
                                If Str_type_objet = "BlockReference" Then
                                    Using BLREF_B As BlockReference = DirectCast(ent_, BlockReference)

                                        'filtre en fonction du layer
                                        Dim bool_tenir_compte_layer_block As Boolean = True
                                        ' The layer filter applies only when
                                        ' Bool_en_fonction_layer is True; the layer must equal a
                                        ' checked item, compared regardless of case.
                                        If Bool_en_fonction_layer = True Then
                                            Dim Str_layer_block As String = BLREF_B.Layer
                                            bool_tenir_compte_layer_block = False
                                            For i = 0 To Liste_layer.CheckedItems.Count - 1
                                                If Str_layer_block = Liste_layer.CheckedItems(i).ToString Then
                                                    bool_tenir_compte_layer_block = True
                                                    Exit For
                                                End If
                                            Next

                                        End If

                                        If bool_tenir_compte_layer_block = True Then
                                            Dim Str_True_Name_bloc As String = ""
                                            ' The name matched below is the one returned by
                                            ' Str_True_Name_Bloc_Dynamique, not BLREF_B.Name.
                                            Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                                Str_True_Name_bloc = Class_DRANERO_Teigha.Str_True_Name_Bloc_Dynamique(database, tr, BLREF_B)
                                            End Using

                                            ' The first list row whose Column_Name is contained in
                                            ' the resolved name, compared regardless of case,
                                            ' triggers the import, and the loop stops there. Each
                                            ' reference therefore gives at most one table row,
                                            ' however many list rows match; which attributes fill
                                            ' that row is decided against the whole list inside
                                            ' Importer_Attribut_dans_datagridview.
                                            For i = 0 To DataGridView_Liste_variable.RowCount - 1
                                                Dim Name_variable_Bloc As String = DataGridView_Liste_variable.Item("Column_Name", i).Value
                                                Dim Position_Name_variable_Bloc As Integer = InStr(Str_True_Name_bloc, Name_variable_Bloc, vbTextCompare)
                                                If Position_Name_variable_Bloc > 0 Then
                                                    Importer_Attribut_dans_datagridview(id, DataGridView_Carnet_Cables, DataGridView_Liste_variable, Str_True_Name_bloc)
                                                    Exit For

                                                End If
                                            Next
                                        End If


                                    End Using

                                End If
                            End Using
                        Catch
                        End Try

                    Next
                End Using
            End Using
        End Using


    End Sub
    ''' <summary>
    ''' Maps the English labels a variable list may hold to the French ones the import and save
    ''' dispatch on, e.g. "MARK CABLE" gives "Repère câble" because comparison ignores case. Any
    ''' other value, French labels included, comes back unchanged, and the last three labels map to
    ''' themselves.
    ''' </summary>
    Private Function Traduction_equivalence_dranero(str_texte As String) As String
        Dim Str_str_retour As String = str_texte
        If str_texte = "Mark cable" Then
            Str_str_retour = "Repère câble"
        Else
            If str_texte = "Section cable" Then
                Str_str_retour = "Section câble"
            Else
                If str_texte = "Cable type" Then
                    Str_str_retour = "Type de câble"
                Else
                    If str_texte = "Taking" Then
                        Str_str_retour = "Tenant"
                    Else
                        If str_texte = "Description" Then
                            Str_str_retour = "Description"
                        Else
                            If str_texte = "Description2" Then
                                Str_str_retour = "Description2"
                            Else
                                If str_texte = "Description3" Then
                                    Str_str_retour = "Description3"
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return Str_str_retour
    End Function
    ''' <summary>
    ''' Adds one new table row for a block reference: its handle, its rounded insertion point, and
    ''' the values of the attributes that the variable list maps to columns.
    ''' </summary>
    Private Sub Importer_Attribut_dans_datagridview(ByRef id As ObjectId, ByRef DataGridView_Carnet_Cables As DataGridView, ByRef DataGridView_Liste_variable As DataGridView, Str_Name_bloc As String)


        Using BLREF_B As BlockReference = DirectCast(id.GetObject(OpenMode.ForRead, False, True), BlockReference)
            Dim Index = DataGridView_Carnet_Cables.Rows.Add()

            ' ajout  dans datagridview  id objet

            DataGridView_Carnet_Cables.Item("Column_Handel", Index).Value = id.Handle.ToString


            ' Coordinates are rounded to four decimals, so 12.345678 is shown as 12.3457.
            DataGridView_Carnet_Cables.Item("Column_X", Index).Value = Math.Round(BLREF_B.Position.X, 4)
            DataGridView_Carnet_Cables.Item("Column_Y", Index).Value = Math.Round(BLREF_B.Position.Y, 4)

            Dim Class_Fichier_Ini As New Class_Fichier_Ini

            ' Attributes are visited in the order of the reference's attribute collection. The
            ' inner loop over the list has no Exit For, so every matching row is applied: for
            ' plain columns the last match's value stays, while each Description or Commentaire
            ' match adds text again.
            For ai = 0 To BLREF_B.AttributeCollection.Count - 1
                ' déclaration des variables
                Using OBJREF_AttributeColec As AttributeReference = DirectCast(BLREF_B.AttributeCollection(ai).GetObject(OpenMode.ForRead, False, True), AttributeReference)
                    ' Boucle le long du tableau des variables
                    For j = 0 To DataGridView_Liste_variable.RowCount - 1

                        Dim Str_Name_variable As String = DataGridView_Liste_variable.Item("Column_Name", j).Value
                        Dim Str_Attribut_variable As String = DataGridView_Liste_variable.Item("Column_Attribut", j).Value
                        Dim Str_Liste_variable As String = DataGridView_Liste_variable.Item("Column_Liste", j).Value
                        Str_Liste_variable = Traduction_equivalence_dranero(Str_Liste_variable)
                        Dim Position_Str_Name_bloc As Integer = InStr(Str_Name_bloc, Str_Name_variable, vbTextCompare)
                        ' A list row applies when its tag equals the attribute tag, regardless of
                        ' case, and its Column_Name lies inside the resolved block name.
                        If OBJREF_AttributeColec.Tag = Str_Attribut_variable And Position_Str_Name_bloc > 0 Then
                            ' An attribute without text is stored as "" rather than Nothing.
                            Dim Str_Contenu_dans_attribut As String = DirectCast(OBJREF_AttributeColec, DBText).TextString
                            If Str_Contenu_dans_attribut = Nothing Then
                                Str_Contenu_dans_attribut = ""
                            End If
                            ' The translated label selects the target column; a label outside this
                            ' chain leaves the row unchanged.
                            If Str_Liste_variable = "Repère câble" Then
                                DataGridView_Carnet_Cables.Item("Column_Reperer", Index).Style.BackColor = Color.White
                                DataGridView_Carnet_Cables.Item("Column_Reperer", Index).Value = Str_Contenu_dans_attribut
                            Else
                                If Str_Liste_variable = "Section câble" Then
                                    DataGridView_Carnet_Cables.Item("Column_Section", Index).Style.BackColor = Color.White
                                    DataGridView_Carnet_Cables.Item("Column_Section", Index).Value = Str_Contenu_dans_attribut
                                Else
                                    If Str_Liste_variable = "Type de câble" Then
                                        DataGridView_Carnet_Cables.Item("Column_Type", Index).Style.BackColor = Color.White
                                        DataGridView_Carnet_Cables.Item("Column_Type", Index).Value = Str_Contenu_dans_attribut
                                    Else
                                        If Str_Liste_variable = "Tenant" Then
                                            DataGridView_Carnet_Cables.Item("Column_Armoire", Index).Style.BackColor = Color.White
                                            DataGridView_Carnet_Cables.Item("Column_Armoire", Index).Value = Str_Contenu_dans_attribut
                                        Else
                                            If Str_Liste_variable = "Description" Then
                                                DataGridView_Carnet_Cables.Item("Column_Description", Index).Style.BackColor = Color.White
                                                ' The first description line is prepended, with \P
                                                ' in any case turned into " # ". Attribute order
                                                ' therefore does not matter for lines one and two:
                                                ' reading DESCRIPTION2="B" first gives " # B", then
                                                ' "A" is put in front, giving "A # B", the same
                                                ' result as reading them the other way round.
                                                DataGridView_Carnet_Cables.Item("Column_Description", Index).Value = Replace(Str_Contenu_dans_attribut, "\P", " # ", 1, -1, vbTextCompare) & DataGridView_Carnet_Cables.Item("Column_Description", Index).Value
                                            Else
                                                If Str_Liste_variable = "Description2" Then
                                                    ' Lines two and three are appended after " # ";
                                                    ' their cell colour is left as it is.
                                                    DataGridView_Carnet_Cables.Item("Column_Description", Index).Value = DataGridView_Carnet_Cables.Item("Column_Description", Index).Value & " # " & Str_Contenu_dans_attribut
                                                Else
                                                    If Str_Liste_variable = "Description3" Then
                                                        DataGridView_Carnet_Cables.Item("Column_Description", Index).Value = DataGridView_Carnet_Cables.Item("Column_Description", Index).Value & " # " & Str_Contenu_dans_attribut
                                                    Else
                                                        If Str_Liste_variable = "Longueur" Then
                                                            DataGridView_Carnet_Cables.Item("Column_Longueur", Index).Style.BackColor = Color.White
                                                            DataGridView_Carnet_Cables.Item("Column_Longueur", Index).Value = Str_Contenu_dans_attribut
                                                        Else
                                                            If Str_Liste_variable = "Puissance" Then
                                                                DataGridView_Carnet_Cables.Item("Column_Puissance", Index).Style.BackColor = Color.White
                                                                DataGridView_Carnet_Cables.Item("Column_Puissance", Index).Value = Str_Contenu_dans_attribut
                                                            Else
                                                                If Str_Liste_variable = "Commentaire" Then
                                                                    DataGridView_Carnet_Cables.Item("Column_Commentaire", Index).Style.BackColor = Color.White
                                                                    ' The comment cell is built the same way as the
                                                                    ' description cell: line one prepended, lines two
                                                                    ' and three appended after " # ".
                                                                    DataGridView_Carnet_Cables.Item("Column_Commentaire", Index).Value = Replace(Str_Contenu_dans_attribut, "\P", " # ", 1, -1, vbTextCompare) & DataGridView_Carnet_Cables.Item("Column_Commentaire", Index).Value
                                                                Else
                                                                    If Str_Liste_variable = "Commentaire2" Then
                                                                        DataGridView_Carnet_Cables.Item("Column_Commentaire", Index).Value = DataGridView_Carnet_Cables.Item("Column_Commentaire", Index).Value & " # " & Str_Contenu_dans_attribut
                                                                    Else
                                                                        If Str_Liste_variable = "Commentaire3" Then
                                                                            DataGridView_Carnet_Cables.Item("Column_Commentaire", Index).Value = DataGridView_Carnet_Cables.Item("Column_Commentaire", Index).Value & " # " & Str_Contenu_dans_attribut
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
                                End If
                            End If


                        End If

                    Next

                End Using

            Next

        End Using

    End Sub
    ''' <summary>
    ''' Looks in the reference grid for the first row with the same mark and tenant as row
    ''' Int_row_a_importer of the checked grid, and copies into that row each column whose flag is
    ''' True. The flags are passed ByRef but only read. When no row matches, only the check cell is
    ''' reset.
    ''' </summary>
    Public Sub Importations_valeur_dans_Datagridview_carnet(ByVal Int_row_a_importer As Integer, ByRef Datagridview_a_verifier As DataGridView, ByVal Datagridview_modele As DataGridView, ByRef bool_import_description As Boolean, ByRef bool_import_type_cable As Boolean, ByRef bool_import_section_cable As Boolean, ByRef bool_import_puissance As Boolean, ByRef bool_import_longueurs As Boolean, ByRef bool_import_commentaire As Boolean, bool_ne_pas_tenir_compte_tenant As Boolean)
        Dim Int_Row_a_verifier As Integer = Int_row_a_importer
        'Récupere valeur
        Dim Str_Texte_Reperer_a_verifier As String = Datagridview_a_verifier.Item("Column_Reperer", Int_Row_a_verifier).Value
        If Str_Texte_Reperer_a_verifier = Nothing Then
            Str_Texte_Reperer_a_verifier = ""
        End If
        'Récupere valeur
        Dim Str_Texte_Tenant_a_verifier As String = Datagridview_a_verifier.Item("Column_Armoire", Int_Row_a_verifier).Value
        If Str_Texte_Tenant_a_verifier = Nothing Then
            Str_Texte_Tenant_a_verifier = ""
        End If

        'Réinitialiser case vérification
        Datagridview_a_verifier.Item("Column_Vérification", Int_Row_a_verifier).Style.BackColor = Color.White
        Datagridview_a_verifier.Item("Column_Vérification", Int_Row_a_verifier).Value = ""
        Dim bool_existe_rep_et_tenant As Boolean = False
        For i = 0 To Datagridview_modele.RowCount - 1
            Dim Str_Texte_Reperer_modele As String = Datagridview_modele.Item("Column_Reperer", i).Value
            Dim Str_Texte_Tenant_modele As String = Datagridview_modele.Item("Column_Armoire", i).Value
            'Récupere valeur
            If Str_Texte_Reperer_modele = Nothing Then
                Str_Texte_Reperer_modele = ""
            End If
            'Récupere valeur
            If Str_Texte_Tenant_modele = Nothing Then
                Str_Texte_Tenant_modele = ""
            End If
            ' When the tenant is ignored both sides are blanked on each pass, so only the mark is
            ' compared.
            If bool_ne_pas_tenir_compte_tenant = True Then
                Str_Texte_Tenant_a_verifier = ""
                Str_Texte_Tenant_modele = ""
            End If
            ' Both sides are upper-cased, so "c12" in "td1" matches "C12" in "TD1"; an empty mark
            ' matches the first reference row whose mark is also empty.
            If Str_Texte_Reperer_a_verifier.ToUpper = Str_Texte_Reperer_modele.ToUpper And Str_Texte_Tenant_a_verifier.ToUpper = Str_Texte_Tenant_modele.ToUpper Then
                bool_existe_rep_et_tenant = True
                'dan un circuit existe déjà
                'Importer attribut dan la datagridview carnet de cable
                If bool_import_section_cable = True Then
                    ' Values are copied as they are, including cells without a value; the mark and
                    ' tenant themselves are never copied.
                    Datagridview_a_verifier.Item("Column_Section", Int_Row_a_verifier).Value = Datagridview_modele.Item("Column_Section", i).Value
                End If
                If bool_import_type_cable = True Then
                    Datagridview_a_verifier.Item("Column_Type", Int_Row_a_verifier).Value = Datagridview_modele.Item("Column_Type", i).Value
                End If
                If bool_import_description = True Then
                    Datagridview_a_verifier.Item("Column_Description", Int_Row_a_verifier).Value = Datagridview_modele.Item("Column_Description", i).Value
                End If
                If bool_import_longueurs = True Then
                    Datagridview_a_verifier.Item("Column_Longueur", Int_Row_a_verifier).Value = Datagridview_modele.Item("Column_Longueur", i).Value
                End If
                If bool_import_puissance = True Then
                    Datagridview_a_verifier.Item("Column_Puissance", Int_Row_a_verifier).Value = Datagridview_modele.Item("Column_Puissance", i).Value
                End If
                If bool_import_commentaire = True Then
                    Datagridview_a_verifier.Item("Column_Commentaire", Int_Row_a_verifier).Value = Datagridview_modele.Item("Column_Commentaire", i).Value
                End If
                ' The first matching reference row wins; later rows with the same key are ignored.
                Exit For
            End If
        Next


    End Sub
    ''' <summary>
    ''' Writes the values of table row Int_row back into the attributes of one block reference,
    ''' opened for write. The transaction ta is used here for the name lookup; the objects
    ''' themselves are opened through their ids.
    ''' </summary>
    Private Sub Save_Attribut_depuis_datagridview(ByRef ta As Transaction, ByVal db As Database, ByRef id As ObjectId, ByRef DataGridView_Carnet_Cables As DataGridView, ByRef DataGridView_Liste_variable As DataGridView, Int_row As Integer)

        Using BLREF_B As BlockReference = DirectCast(id.GetObject(OpenMode.ForWrite, False, True), BlockReference)
            Dim Str_True_Name_bloc As String = ""
            Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                Str_True_Name_bloc = Class_DRANERO_Teigha.Str_True_Name_Bloc_Dynamique(db, ta, BLREF_B)
            End Using
            Dim Class_Fichier_Ini As New Class_Fichier_Ini

            For ai = 0 To BLREF_B.AttributeCollection.Count - 1
                ' déclaration des variables
                Using OBJREF_AttributeColec As AttributeReference = DirectCast(BLREF_B.AttributeCollection(ai).GetObject(OpenMode.ForWrite, False, True), AttributeReference)
                    ' Boucle le long du tableau des variables
                    For j = 0 To DataGridView_Liste_variable.RowCount - 1

                        Dim Str_Name_variable As String = DataGridView_Liste_variable.Item("Column_Name", j).Value
                        Dim Str_Attribut_variable As String = DataGridView_Liste_variable.Item("Column_Attribut", j).Value
                        Dim Str_Liste_variable As String = DataGridView_Liste_variable.Item("Column_Liste", j).Value
                        Str_Liste_variable = Traduction_equivalence_dranero(Str_Liste_variable)
                        Dim Position_Str_Name_bloc As Integer = InStr(Str_True_Name_bloc, Str_Name_variable, vbTextCompare)

                        If OBJREF_AttributeColec.Tag = Str_Attribut_variable And Position_Str_Name_bloc > 0 Then
                            If Str_Liste_variable = "Repère câble" Then
                                ' Plain labels copy the cell value straight into the attribute
                                ' text.
                                DirectCast(OBJREF_AttributeColec, DBText).TextString = DataGridView_Carnet_Cables.Item("Column_Reperer", Int_row).Value
                            Else
                                If Str_Liste_variable = "Section câble" Then
                                    DirectCast(OBJREF_AttributeColec, DBText).TextString = DataGridView_Carnet_Cables.Item("Column_Section", Int_row).Value
                                Else
                                    If Str_Liste_variable = "Type de câble" Then
                                        DirectCast(OBJREF_AttributeColec, DBText).TextString = DataGridView_Carnet_Cables.Item("Column_Type", Int_row).Value
                                    Else
                                        If Str_Liste_variable = "Tenant" Then
                                            DirectCast(OBJREF_AttributeColec, DBText).TextString = DataGridView_Carnet_Cables.Item("Column_Armoire", Int_row).Value
                                        Else
                                            If Str_Liste_variable = "Description" Then
                                                Dim classoutils_1 As New Class_Outils
                                                ' Description and comment attributes receive the
                                                ' part chosen by index 1, 2 or 3 from
                                                ' Couper_Texte_en_3_en_fonction_hastag, applied to
                                                ' the whole cell, which the import built by joining
                                                ' lines with " # ".
                                                DirectCast(OBJREF_AttributeColec, DBText).TextString = classoutils_1.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Carnet_Cables.Item("Column_Description", Int_row).Value, 1)
                                            Else
                                                If Str_Liste_variable = "Description2" Then
                                                    Dim classoutils_1 As New Class_Outils
                                                    DirectCast(OBJREF_AttributeColec, DBText).TextString = classoutils_1.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Carnet_Cables.Item("Column_Description", Int_row).Value, 2)
                                                Else
                                                    If Str_Liste_variable = "Description3" Then
                                                        Dim classoutils_1 As New Class_Outils
                                                        DirectCast(OBJREF_AttributeColec, DBText).TextString = classoutils_1.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Carnet_Cables.Item("Column_Description", Int_row).Value, 3)
                                                    Else
                                                        If Str_Liste_variable = "Commentaire" Then
                                                            Dim classoutils_1 As New Class_Outils
                                                            DirectCast(OBJREF_AttributeColec, DBText).TextString = classoutils_1.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Carnet_Cables.Item("Column_Commentaire", Int_row).Value, 1)
                                                        Else
                                                            If Str_Liste_variable = "Commentaire2" Then
                                                                Dim classoutils_1 As New Class_Outils
                                                                DirectCast(OBJREF_AttributeColec, DBText).TextString = classoutils_1.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Carnet_Cables.Item("Column_Commentaire", Int_row).Value, 2)
                                                            Else
                                                                If Str_Liste_variable = "Commentaire3" Then
                                                                    Dim classoutils_1 As New Class_Outils
                                                                    DirectCast(OBJREF_AttributeColec, DBText).TextString = classoutils_1.Couper_Texte_en_3_en_fonction_hastag(DataGridView_Carnet_Cables.Item("Column_Commentaire", Int_row).Value, 3)
                                                                Else
                                                                    If Str_Liste_variable = "Longueur" Then
                                                                        DirectCast(OBJREF_AttributeColec, DBText).TextString = DataGridView_Carnet_Cables.Item("Column_Longueur", Int_row).Value
                                                                    Else
                                                                        If Str_Liste_variable = "Puissance" Then
                                                                            DirectCast(OBJREF_AttributeColec, DBText).TextString = DataGridView_Carnet_Cables.Item("Column_Puissance", Int_row).Value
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
                                End If
                            End If
                            ' Runs for every matched attribute, even when its label fits no branch
                            ' and its text is unchanged, so its placement is recomputed against db
                            ' after the new text.
                            DirectCast(OBJREF_AttributeColec, DBText).AdjustAlignment(db)
                            Exit For
                        End If

                    Next

                End Using

            Next

        End Using

    End Sub
    ''' <summary>
    ''' Writes one table row back to the block reference in model space whose handle equals that
    ''' row's Column_Handel value.
    ''' </summary>
    Public Sub Save_description_bloc_attributs_carnet_cable_ROW(ByRef db As Database, ByRef DataGridView_Carnet_Cables As DataGridView, ByVal int_row As Integer)
        ' Commits the cell still being edited into its Value, so that text typed but not yet
        ' validated is included in the save.
        DataGridView_Carnet_Cables.EndEdit()

        ' The form again serves only as a container for the variable list and is never shown.
        Dim Form_Parametre_bloc_DRANERO As New Form_Parametre_Carnet_cables  ' ouverture de la table de parametrage
        'liste variable bloc
        Dim Class_Fichier_Ini As New Class_Fichier_Ini
        Class_Fichier_Ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("CARNET-CABLES-MYBLOC", Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable)
        Ajouter_datagridview_varible_bloc_DRANERO_Carnet_cables(Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable)
        Ajouter_datagridview_varible_bloc_DRANERO_SCHEMA(Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable)

        ' Unlike the read paths, this transaction is committed at the end.
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using caBlock As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)

                ' Model space is opened for write through its id rather than through tr.
                Using btr As BlockTableRecord = DirectCast(caBlock(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite, False, True), BlockTableRecord)
                    Try
                        For Each id As ObjectId In btr
                            Try
                                ' Open the entity.

                                Using ent_ As DBObject = tr.GetObject(id, OpenMode.ForRead, False, True)

                                    Dim Str_type_objet As String = ""
                                    Try
                                        Str_type_objet = ent_.GetType().Name
                                    Catch
                                    End Try
                                    If Str_type_objet = "BlockReference" Then


                                        ' Both handles come from Handle.ToString, so they share
                                        ' one format; a row without a handle, such as a row from
                                        ' the text import, matches no block and nothing is
                                        ' written.
                                        Dim Str_Handle_Circuit As String = ent_.Handle.ToString
                                        Dim Str_Handle_Circuit_1 As String = DataGridView_Carnet_Cables.Item("Column_Handel", int_row).Value
                                        If Str_Handle_Circuit_1 = Str_Handle_Circuit Then

                                            Save_Attribut_depuis_datagridview(tr, db, id, DataGridView_Carnet_Cables, Form_Parametre_bloc_DRANERO.DataGridView_Liste_variable, int_row)

                                            ' A handle identifies a single object in a database,
                                            ' so the scan stops at the first match.
                                            Exit For

                                        End If
                                    End If
                                End Using
                            Catch
                            End Try
                        Next
                    Catch
                    End Try
                End Using

                ' The commit runs even after a swallowed exception, so attributes written before a
                ' failure are kept.
                tr.Commit()
            End Using
        End Using
        ' The form is disposed once the save is done, as in Creation_Carnet_cable.
        Form_Parametre_bloc_DRANERO.Dispose()
    End Sub


End Class
