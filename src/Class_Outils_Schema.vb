' Moves electrical-schema data between drawings, an Access database and the form's DataGridViews,
' all under Option Compare Text, so plain = and InStr comparisons on strings ignore case while
' String.Contains stays case-sensitive. It imports a DWG as a block definition, fills the
' departures grid's TYPE column from the Access "Circuits" table, and writes a resized logo beside
' a drawing. It also finds raster-image sizes in the blocks named in a grid and reads protection
' attributes into a label. Teigha_Creation_datagriview_liste_bloc lists model-space block
' references as grid rows keyed by handle; Save_description_bloc_attributs_carnet_cable later
' finds those references by handle and writes the row's repère into their attributes. Both steps
' translate the element kind with Equivalent_DRANERO_Element_a_reperer and compare the result with
' Column_Liste.
Option Compare Text

Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports Teigha.DatabaseServices

Partial Public Class Class_Outils_Schema
    'Permet de déclarer la méthode Dispose
    Implements IDisposable
    ''' <summary>
    ''' Set by Dispose(Boolean) so that a second Dispose call returns at once and does not release
    ''' the handle again.
    ''' </summary>
    Private disposed As Boolean = False
    ''' <summary>
    ''' The only resource this class releases: it wraps IntPtr.Zero with ownsHandle True and is
    ''' disposed only on the Dispose(True) path.
    ''' </summary>
    Private handle As System.Runtime.InteropServices.SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)
    Private Str_nom_presentation_modele As String = "DRANERO_MODELE"
    ''' <summary>
    ''' Reads the DWG into a separate database, then copies its content into db as a block
    ''' definition named Str_nom_bloc.
    ''' </summary>
    Private Sub Importatiion_BLoc(db As Teigha.DatabaseServices.Database, str_adresse_dwg As String, Str_nom_bloc As String)
        Dim logiciel As New Class_Logiciel_DRANERO_Brasanix()
        ' Database(False, False) builds an empty database with no default objects, which
        ' ReadDwgFile then fills; the Using block frees the temporary copy after the insert.
        Using db_temp As Teigha.DatabaseServices.Database = New Teigha.DatabaseServices.Database(False, False)
            db_temp.ReadDwgFile(str_adresse_dwg, Teigha.DatabaseServices.FileOpenMode.OpenForReadAndAllShare, False, Nothing)

            ' The last argument True preserves db_temp during the insert. The new block is named
            ' Str_nom_bloc in db, so a name that already exists there is handled by the library,
            ' not by this code.
            db.Insert(Str_nom_bloc, Str_nom_bloc, db_temp, True)
        End Using
    End Sub

    ''' <summary>
    ''' Asks for an Access file, loads its "Circuits" table, then fills the TYPE cell of each
    ''' departures row from the ProtFamille1 column of the matching circuit.
    ''' </summary>
    Public Sub Importation_type_disjoncteur_depuis_caneco()

        'Permet de télécharger dans une dataset la base Caneco
        Dim da As OleDbDataAdapter
        Dim ds As New System.Data.DataSet
        Dim Nbre_column As Integer = 0
        ' If the dialog is cancelled, the dataset has no "Circuits" table. Every lookup then
        ' returns -1, no row is changed, and each named row whose TYPE is empty gets "xxx".
        If Form_Schema_Elec.OpenFileDialog_Acces.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Création connexion
            Using conn As New OleDbConnection
                'Paramétrage Connexion
                conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Form_Schema_Elec.OpenFileDialog_Acces.FileName
                'Ouverture de la BDD
                conn.Open()
                'Lancement requete SQL
                Dim Str_SQL As String = "select * from Circuits"
                'Telechargement requete
                da = New OleDbDataAdapter(Str_SQL, conn)
                ' Fill creates a DataTable named exactly "Circuits" in ds;
                ' Rechercher_Row_dans_table and the ProtFamille1 read both look the table up by
                ' that name.
                da.Fill(ds, "Circuits")
                'Fermeture BDD
                conn.Close()
            End Using
            Nbre_column = ds.Tables("Circuits").Columns.Count

        End If
        ' Records whether TYPE was filled from the table in the current row, so the "xxx" fallback
        ' applies only when it was not.
        Dim b_value_modifier As Boolean = False
        For i = 0 To Form_Schema_Elec.DataGridView_Départs.Rows.Count - 1
            b_value_modifier = False
            Dim Str_repere As String = Form_Schema_Elec.DataGridView_Départs.Item("NOM_DEPART", i).Value
            ' In VB, a String compared with = Nothing is also true for "", so rows whose name is
            ' empty are skipped as well as rows with no name.
            If Str_repere = Nothing Then Continue For
            ' String.Contains is ordinal and not affected by Option Compare Text, so only the
            ' exact casing "Folio" skips a row. Skipped rows get neither a table value nor "xxx".
            If Str_repere.Contains("Folio") Then Continue For
            'Identifie la position du départ dans la base Caneco
            Dim index_Row_result As Integer = Rechercher_Row_dans_table(Str_repere, ds)
            ' -1 means no table or no match; the row then falls through to the "xxx" check with
            ' the flag still False.
            If index_Row_result <> -1 Then
                'Récupère la variable dans la base
                Dim Str_Variable As String = ""
                ' A DBNull cell turns into "". Commas become dots, so "16,5" is stored as "16.5".
                Str_Variable = ds.Tables("Circuits").Rows(index_Row_result).Item("ProtFamille1").ToString.Replace(",", ".")
                ' The cell value is an Object, so this is a late-bound text comparison: a Nothing
                ' cell counts as equal to "" and is overwritten.
                If Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value = "" Then
                    Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value = Str_Variable
                    b_value_modifier = True
                Else
                    ' Under Option Compare Text this inequality ignores case, so "c" and "C" count
                    ' as equal and nothing changes.
                    If Not Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value = Str_Variable Then
                        ' When Str_Variable is "", Contains returns True and the cell is left
                        ' alone. Otherwise the value is appended with no separator: TYPE "C" plus
                        ' table value "D" gives "CD". A second import of the same file then finds
                        ' "D" inside "CD" and adds nothing more.
                        If Not Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value.ToString.Contains(Str_Variable) Then
                            Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value = Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value & Str_Variable
                            b_value_modifier = True
                        End If
                    End If
                End If
            End If
            'Si aucune valeur De Table, permet d'éviter que la case reste vide pour ne pas avoir de problème
            If Not b_value_modifier AndAlso Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value = "" Then Form_Schema_Elec.DataGridView_Départs.Item("TYPE", i).Value = "xxx"
        Next
    End Sub

    ''' <summary>
    ''' Returns the index of the circuit row for Str_repere, or -1. An exact RepCir match
    ''' (case-insensitive through ToUpper) wins and stops the scan. Before that, each row whose
    ''' zDesiCir contains the name overwrites the result, so the last such row is kept. Example for
    ''' "D1": row 0 zDesiCir "Départ D1", row 1 zDesiCir "D1 bis", row 2 RepCir "D1" gives 2;
    ''' without row 2 it gives 1.
    ''' </summary>
    Private Function Rechercher_Row_dans_table(Str_repere As String, ByVal Ds As DataSet) As Integer
        Dim index_result As Integer = -1
        ' The table is absent when the file dialog was cancelled; the method then returns -1
        ' without touching any row.
        If Not Ds.Tables("Circuits") Is Nothing Then
            For i = 0 To Ds.Tables("Circuits").Rows.Count - 1
                'Vérifie le nom
                If Ds.Tables("Circuits").Rows(i).Item("RepCir").ToString.ToUpper = Str_repere.ToUpper Then
                    index_result = i
                    Exit For
                Else
                    ' Both sides are uppercased because Contains compares ordinally; the caller
                    ' never passes an empty name, since such rows are skipped before the search.
                    If Ds.Tables("Circuits").Rows(i).Item("zDesiCir").ToString.ToUpper.Contains(Str_repere.ToUpper) Then index_result = i
                End If
            Next
        End If
        Return index_result
    End Function

    ''' <summary>
    ''' Standard IDisposable pattern: releases the managed handle and then stops the garbage
    ''' collector from finalizing this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Libère les ressources
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Overridable so a derived class can release its own resources. When disposing is False, only
    ''' the flag is set and the handle is left untouched.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposed Then Return
        If disposing Then handle.Dispose()
        ' Libère ici les autres objets pouvant implémenter l'interface IDisposable
        disposed = True
    End Sub

    ''' <summary>
    ''' Resizes the chosen image to 349 × 60 and writes it as Logo.jpg in the DWG's folder; db is
    ''' not used.
    ''' </summary>
    Public Sub Mise_a_jour_Logo_depuis_fichier(db As Database, str_path_image As String, Str_adresse_DWG As String)

        Try
            Using dranero As New Class_Outils()

                ' Replace binds to the literal before the & concatenation, so only the "\" in
                ' "\Logo.jpg" is converted to the platform separator. For "C:\Projets\A.dwg" the
                ' target is "C:\Projets\Logo.jpg".
                dranero.resizeImage(str_path_image, Path.GetDirectoryName(Str_adresse_DWG) & "\Logo.jpg".Replace("\", IO.Path.DirectorySeparatorChar), 349, 60)
            End Using
        Catch ex As Teigha.Runtime.Exception
            ' Only Teigha.Runtime.Exception is caught and shown; other exceptions, such as IO
            ' errors from the resize, reach the caller.
            MsgBox(My.Resources.Erreur & ex.Message, MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End Try
    End Sub

    ''' <summary>
    ''' Same as Mise_a_jour_Logo_depuis_fichier, but the source image is the template logo path
    ''' given by the caller.
    ''' </summary>
    Public Sub Mise_a_jour_Logo(db As Database, Str_adresse_DWG As String, Str_adresse_logo_MODEL As String)

        Try
            Using dranero As New Class_Outils()
                dranero.resizeImage(Str_adresse_logo_MODEL, Path.GetDirectoryName(Str_adresse_DWG) & "\Logo.jpg".Replace("\", IO.Path.DirectorySeparatorChar), 349, 60)
            End Using
        Catch ex As Teigha.Runtime.Exception
            MsgBox(My.Resources.Erreur & ex.Message, MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End Try
    End Sub
    ''' <summary>
    ''' True when any row's Column_Name equals the block name. The comparison is a late-bound Object
    ''' comparison under Option Compare Text, so case is ignored. The loop does not stop at the
    ''' first hit, but the result is the same.
    ''' </summary>
    Private Function Verifier_si_block_pdg_ou_folio(ByRef MyDatagridview As DataGridView, Str_name_block As String) As Boolean
        Dim b_valeur As Boolean = False
        For i = 0 To MyDatagridview.RowCount - 1
            If MyDatagridview.Item("Column_Name", i).Value = Str_name_block Then
                b_valeur = True
            End If
        Next
        Return b_valeur
    End Function
    ''' <summary>
    ''' No return type is declared, so the function returns Object. It holds a two-item Double
    ''' array: {width, height} of the first RasterImage found in any block listed in the grid, or
    ''' {0, 0} when none is found.
    ''' </summary>
    Private Function Recherche_Image_Raster(db As Database, ByRef MyDatagridview As DataGridView)
        Dim array_width_height(1) As Double
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = tr.GetObject(db.BlockTableId,
                                                  OpenMode.ForRead)

                ' Walks every block definition in the table, including model and paper spaces, and
                ' keeps only those whose name appears in the grid.
                For Each btrId As ObjectId In bt
                    Using btr As BlockTableRecord = tr.GetObject(btrId,
                                                                 OpenMode.ForRead)
                        Dim b_air_travail As Boolean = Verifier_si_block_pdg_ou_folio(MyDatagridview, btr.Name)
                        If b_air_travail Then
                            ' Opens the same record a second time, read-only, to enumerate its
                            ' entities.
                            Using btr_search As BlockTableRecord = tr.GetObject(btrId,
                                                                 OpenMode.ForRead)
                                Using btrenum As BlockTableRecordEnumerator = btr_search.GetEnumerator()

                                    While btrenum.MoveNext()
                                        Try
                                            ' Reuses the loop variable to hold the entity id; For
                                            ' Each still takes the next block id from its own
                                            ' enumerator on the next pass.
                                            btrId = btrenum.Current

                                            ' Arguments after the mode are openErased False and
                                            ' forceOpenOnLockedLayer True, so entities on locked
                                            ' layers are read too.
                                            Using aCurObj As DBObject = tr.GetObject(btrId,
                                                                                     OpenMode.ForRead,
                                                                                     False, True)

                                                Dim acClassName As String = ""
                                                Try
                                                    ' GetType().Name is the exact runtime class name, so
                                                    ' subclasses of RasterImage would not match.
                                                    acClassName = aCurObj.GetType().Name
                                                Catch

                                                End Try
                                                If acClassName = "RasterImage" Then
                                                    Using objSample As RasterImage = aCurObj
                                                        array_width_height(0) = objSample.ImageWidth
                                                        array_width_height(1) = objSample.ImageHeight
                                                        ' Returning here leaves every Using block, so the
                                                        ' transaction is disposed without Commit; nothing
                                                        ' was opened for write, so nothing is lost.
                                                        Return array_width_height
                                                    End Using
                                                End If
                                            End Using
                                        Catch

                                        End Try

                                    End While
                                End Using

                            End Using
                        End If
                    End Using
                Next
            End Using
            ' Reached only when no raster image was found; the zero size below then tells the
            ' caller there is no image.
            tr.Commit()
        End Using
        array_width_height(0) = 0
        array_width_height(1) = 0
        Return array_width_height
    End Function
    ''' <summary>
    ''' Writes grid repères back into the drawing: each model-space block reference whose handle
    ''' matches a Column_HANDEL value (filled by Importer_Attribut_dans_datagridview) has its
    ''' attributes updated by Save_Attribut_SCHEMA_depuis_datagridview.
    ''' </summary>
    Public Sub Save_description_bloc_attributs_carnet_cable(ByRef db As Teigha.DatabaseServices.Database, ByRef DataGridView_Liste_Element As DataGridView, ByRef DataGridView_Liste_Variable As DataGridView, Str_Elements_a_recuperer As Type_element_a_reperer)
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            ' Opened through the ObjectId, not through tr, so the object is taken from the top
            ' transaction, which is tr here.
            Using blocks As Teigha.DatabaseServices.BlockTable = db.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)

                Using btr As Teigha.DatabaseServices.BlockTableRecord = tr.GetObject(blocks.Item(Teigha.DatabaseServices.BlockTableRecord.ModelSpace),
                                             Teigha.DatabaseServices.OpenMode.ForRead,
                                             False, True)

                    'Enumerate the entities in the space.
                    Using btrenum As Teigha.DatabaseServices.BlockTableRecordEnumerator = btr.GetEnumerator

                        ' An exception from the enumerator itself ends the loop silently; the
                        ' transaction is still committed afterwards.
                        Try
                            While btrenum.MoveNext

                                ' Per-entity guard: an error while reading or writing one
                                ' reference skips only that reference.
                                Try

                                    Dim id As Teigha.DatabaseServices.ObjectId = btrenum.Current

                                    Using aCurObj As Teigha.DatabaseServices.DBObject = tr.GetObject(id,
                                                                                        Teigha.DatabaseServices.OpenMode.ForRead,
                                                                                        False, True)
                                        Dim acClassName As String = ""
                                        Try
                                            acClassName = aCurObj.GetType().Name
                                        Catch

                                        End Try
                                        If acClassName = "BlockReference" Then
                                            ' Handle.ToString gives the hexadecimal handle text,
                                            ' the same form stored in Column_HANDEL.
                                            Dim Str_handle_bloc As String = aCurObj.Handle.ToString
                                            For i = 0 To DataGridView_Liste_Element.RowCount - 1
                                                Dim Str_handle_bloc_element_a_reperer As String = DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
                                                If Str_handle_bloc_element_a_reperer = Str_handle_bloc Then
                                                    Save_Attribut_SCHEMA_depuis_datagridview(db, tr, id, DataGridView_Liste_Element, DataGridView_Liste_Variable, i, Str_Elements_a_recuperer)
                                                    ' Only the first grid row with this handle is
                                                    ' written; duplicate handles in the grid are
                                                    ' ignored.
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End Using
                                Catch
                                End Try


                            End While
                        Catch
                        End Try
                    End Using
                End Using
                Try
                    ' The attribute changes persist only once this commit succeeds; a Teigha
                    ' failure here is shown in a message box and not passed on.
                    tr.Commit()
                Catch ex As Teigha.Runtime.Exception
                    MsgBox(ex.Message)
                End Try
            End Using

        End Using

    End Sub
    ''' <summary>
    ''' Finds the model-space block reference with the given handle and builds a label from its
    ''' INTENSITE and DIFFERENTIEL attributes, its pole count and the given visibility. The TYPE
    ''' attribute is passed back through the ByRef argument. Returns "" when the handle is not found
    ''' or INTENSITE is empty.
    ''' </summary>
    Public Function Nomenclature_description_bloc_attributs_carnet_cable(ByRef db As Teigha.DatabaseServices.Database, Str_Handle_bloc_en_cours As String, Str_visibilite_en_cours As String, ByRef Str_Recuperer_type As String) As String
        Dim Str_variable_resultat As String = ""
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            Using blocks As Teigha.DatabaseServices.BlockTable = db.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)

                Using btr As Teigha.DatabaseServices.BlockTableRecord = tr.GetObject(blocks.Item(Teigha.DatabaseServices.BlockTableRecord.ModelSpace),
                                             Teigha.DatabaseServices.OpenMode.ForRead,
                                             False, True)

                    'Enumerate the entities in the space.
                    Using btrenum As Teigha.DatabaseServices.BlockTableRecordEnumerator = btr.GetEnumerator

                        Try
                            While btrenum.MoveNext

                                Try

                                    Dim id As Teigha.DatabaseServices.ObjectId = btrenum.Current

                                    Using aCurObj As Teigha.DatabaseServices.DBObject = tr.GetObject(id,
                                                                                        Teigha.DatabaseServices.OpenMode.ForRead,
                                                                                        False, True)
                                        Dim acClassName As String = ""
                                        Try
                                            acClassName = aCurObj.GetType().Name
                                        Catch

                                        End Try
                                        ' Reset for each entity, so values never carry over from
                                        ' one block reference to the next.
                                        Dim Str_Recuperer_Speci_1 As String = ""
                                        Dim Str_Recuperer_Speci_2 As String = ""
                                        If acClassName = "BlockReference" Then
                                            If Str_Handle_bloc_en_cours = aCurObj.Handle.ToString Then
                                                Using br As Teigha.DatabaseServices.BlockReference = id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                                                    For i = 0 To br.AttributeCollection.Count - 1
                                                        Using attRef As Teigha.DatabaseServices.AttributeReference = br.AttributeCollection(i).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                                                            If attRef.Tag = "INTENSITE" Then Str_Recuperer_Speci_1 = attRef.TextString
                                                            If attRef.Tag = "DIFFERENTIEL" Then Str_Recuperer_Speci_2 = attRef.TextString
                                                            ' Str_Recuperer_type changes only when a TYPE tag
                                                            ' exists, so otherwise the caller keeps the value it
                                                            ' passed in.
                                                            If attRef.Tag = "TYPE" Then Str_Recuperer_type = attRef.TextString
                                                        End Using
                                                    Next
                                                    Dim Str_Entete As String = ""
                                                    Dim Str_block_dynamique As String = ""
                                                    Using dranero As New Class_DRANERO_Teigha

                                                        ' Str_True_Name_Bloc_Dynamique is given the block
                                                        ' reference to get its true block name, which is
                                                        ' then compared with the four DRANERO_PROTECTION
                                                        ' names below.
                                                        Str_block_dynamique = dranero.Str_True_Name_Bloc_Dynamique(db, tr, br)
                                                    End Using
                                                    ' Only the four protection block names yield a pole
                                                    ' heading; any other name leaves Str_Entete empty,
                                                    ' and the heading is then left out of the label.
                                                    If Str_block_dynamique = "DRANERO_PROTECTION_4" Then
                                                        Str_Entete = "4 Poles"
                                                    Else
                                                        If Str_block_dynamique = "DRANERO_PROTECTION_3" Then
                                                            Str_Entete = "3 Poles"
                                                        Else
                                                            If Str_block_dynamique = "DRANERO_PROTECTION_2" Then
                                                                Str_Entete = "2 Poles"
                                                            Else
                                                                If Str_block_dynamique = "DRANERO_PROTECTION_1" Then
                                                                    Str_Entete = "1 Poles"
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                    ' An empty INTENSITE stops the search with an empty
                                                    ' result, even though the block was found.
                                                    If Str_Recuperer_Speci_1 = "" Then Exit While
                                                    ' Example: visibility "Disjoncteur", block
                                                    ' DRANERO_PROTECTION_3, INTENSITE "16A",
                                                    ' DIFFERENTIEL "30mA" gives "Disjoncteur - 3 Poles -
                                                    ' 16A - 30mA". Without DIFFERENTIEL the last " -
                                                    ' 30mA" part is dropped.
                                                    If Str_Entete = "" Then
                                                        If Str_Recuperer_Speci_2 = "" Then
                                                            Str_variable_resultat = Str_visibilite_en_cours & " - " & Str_Recuperer_Speci_1
                                                        Else
                                                            Str_variable_resultat = Str_visibilite_en_cours & " - " & Str_Recuperer_Speci_1 & " - " & Str_Recuperer_Speci_2
                                                        End If
                                                    Else
                                                        If Str_Recuperer_Speci_2 = "" Then
                                                            Str_variable_resultat = Str_visibilite_en_cours & " - " & Str_Entete & " - " & Str_Recuperer_Speci_1
                                                        Else
                                                            Str_variable_resultat = Str_visibilite_en_cours & " - " & Str_Entete & " - " & Str_Recuperer_Speci_1 & " - " & Str_Recuperer_Speci_2
                                                        End If
                                                    End If
                                                    ' Handles are unique, so the scan stops after the
                                                    ' matching block.
                                                    Exit While
                                                End Using
                                            End If
                                        End If
                                    End Using
                                Catch
                                End Try


                            End While
                        Catch
                        End Try
                    End Using
                End Using
            End Using
        End Using

        ' The transaction is never committed, so disposing it aborts it and no attribute opened
        ' for write is changed.
        Return Str_variable_resultat
    End Function
    ''' <summary>
    ''' Writes the Column_Repere text of grid row Int_row into each attribute of the block that a
    ''' variable row maps to the requested element kind.
    ''' </summary>
    Private Sub Save_Attribut_SCHEMA_depuis_datagridview(db As Teigha.DatabaseServices.Database, ByRef ta As Teigha.DatabaseServices.Transaction, ByRef id As Teigha.DatabaseServices.ObjectId, ByRef DataGridView_Liste_Element As DataGridView, ByRef DataGridView_Liste_variable As DataGridView, Int_row As Integer, Str_Elements_a_recuperer As Type_element_a_reperer)

        ' The label that a variable row's Column_Liste must equal for that row to apply to this
        ' element kind.
        Dim Str_Equivalent = Equivalent_DRANERO_Element_a_reperer(Str_Elements_a_recuperer)
        Using br As Teigha.DatabaseServices.BlockReference = id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
            Dim Str_nom_block_dynamique As String = ""
            Using dranero As New Class_DRANERO_Teigha
                Str_nom_block_dynamique = dranero.Str_True_Name_Bloc_Dynamique(db, ta, br)
            End Using
            Dim _dranero As New Class_Fichier_Ini()
            For i = 0 To br.AttributeCollection.Count - 1
                Using attRef As Teigha.DatabaseServices.AttributeReference = br.AttributeCollection(i).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)

                    For j = 0 To DataGridView_Liste_variable.RowCount - 1
                        Dim Str_nom_block_DRANERO As String = DataGridView_Liste_variable.Item("Column_Name", j).Value
                        Dim Str_nom_attribut_dwg As String = DataGridView_Liste_variable.Item("Column_Attribut", j).Value
                        Dim Str_colonne_associer As String = DataGridView_Liste_variable.Item("Column_Liste", j).Value
                        Dim b_nom_block_eff As Boolean = False
                        ' String.Contains is case-sensitive even under Option Compare Text, so
                        ' Column_Name must match the case of the dynamic block name.
                        If Str_nom_block_dynamique.Contains(Str_nom_block_DRANERO) Then
                            ' A tag matches exactly (ignoring case) or by containing the attribute
                            ' name followed by "_". With Column_Attribut "REPERE", the tags
                            ' "REPERE" and "REPERE_2" both match, but "REPERE2" does not.
                            If attRef.Tag = Str_nom_attribut_dwg Then
                                b_nom_block_eff = True
                            Else
                                If attRef.Tag.Contains(Str_nom_attribut_dwg & "_") Then
                                    b_nom_block_eff = True
                                End If
                            End If
                        End If


                        If b_nom_block_eff Then
                            If Str_colonne_associer = Str_Equivalent Then
                                ' Each "#" in the repère becomes a line break, so "Q1#Q2" is shown
                                ' on two lines.
                                attRef.TextString = Replace(DataGridView_Liste_Element.Item("Column_Repere", Int_row).Value, "#", vbNewLine)
                                ' The first applying variable row wins for this attribute; the
                                ' remaining attributes of the block are still processed.
                                Exit For
                            End If

                        End If
                    Next
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Maps the element kind to the label used in Column_Liste. Any kind not listed here gives "",
    ''' which then matches only rows whose Column_Liste is empty.
    ''' </summary>
    Private Function Equivalent_DRANERO_Element_a_reperer(Str_Elements_a_recuperer As Type_element_a_reperer) As String
        Dim Str_reponse As String = ""
        If Str_Elements_a_recuperer = Type_element_a_reperer.Protections Then
            Str_reponse = "Repère - Protections"
        Else
            If Str_Elements_a_recuperer = Type_element_a_reperer.Bornes Then
                Str_reponse = "Repère - Bornes"
            Else
                If Str_Elements_a_recuperer = Type_element_a_reperer.Bobine_MX Then
                    Str_reponse = "Repère - Bobine MX"
                Else
                    If Str_Elements_a_recuperer = Type_element_a_reperer.Contacteur Then
                        Str_reponse = "Repère - Contacteurs"
                    Else
                        If Str_Elements_a_recuperer = Type_element_a_reperer.Telerupteur Then
                            Str_reponse = "Repère - Telerupteurs"
                        Else
                            If Str_Elements_a_recuperer = Type_element_a_reperer.Folios Then
                                Str_reponse = "Repère - Folios"
                            Else
                                If Str_Elements_a_recuperer = Type_element_a_reperer.PDG Then
                                    Str_reponse = "Repère - Page de garde"
                                Else
                                    If Str_Elements_a_recuperer = Type_element_a_reperer.Nbre_folios Then
                                        Str_reponse = "Repère - Nombre Folio"
                                    Else
                                        If Str_Elements_a_recuperer = Type_element_a_reperer.Indice_Folio Then
                                            Str_reponse = "Repère - Indice Folio"
                                        Else
                                            If Str_Elements_a_recuperer = Type_element_a_reperer.Bornes_Type_2 Then
                                                Str_reponse = "Repère - Bornes Type 2"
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
        Return Str_reponse
    End Function
    ''' <summary>
    ''' Builds the element grid: for each model-space block reference at or to the right of the
    ''' schema start, it takes the first variable row whose Column_Name occurs in the dynamic block
    ''' name and whose Column_Liste is the requested label or "Repère - Folios", then adds one grid
    ''' row. The grid is sorted afterwards.
    ''' </summary>
    Private Sub Teigha_Creation_datagriview_liste_bloc(database As Database, ByRef DataGridView_Liste_variable As DataGridView, ByRef DataGridView_Liste_Element As DataGridView, Str_Elements_a_recuperer As Type_element_a_reperer)
        Dim Str_equivalent As String = Equivalent_DRANERO_Element_a_reperer(Str_Elements_a_recuperer)
        Using ta As Transaction = database.TransactionManager.StartTransaction
            Using bt As BlockTable = database.BlockTableId.GetObject(OpenMode.ForRead)

                Using btr As BlockTableRecord = ta.GetObject(bt.Item(BlockTableRecord.ModelSpace),
                                             OpenMode.ForRead)

                    'Enumerate the entities in the space.
                    Using btrenum As BlockTableRecordEnumerator = btr.GetEnumerator

                        While btrenum.MoveNext

                            Try

                                Dim id As ObjectId = btrenum.Current

                                Using aCurObj As DBObject = ta.GetObject(id,
                                                                        OpenMode.ForRead,
                                                                        False, True)
                                    Dim acClassName As String = ""
                                    Try
                                        acClassName = aCurObj.GetType().Name
                                    Catch

                                    End Try
                                    If acClassName = "BlockReference" Then
                                        Using br As BlockReference = aCurObj
                                            'On n'utilise pas les blocs situé avant le schéma
                                            If Not br.Position.Coordinate(0) < Form_Schema_Elec.Double_debut_schema Then
                                                Dim Str_nom_bloc_dynamique As String = ""
                                                Using dranero As New Class_DRANERO_Teigha
                                                    Str_nom_bloc_dynamique = dranero.Str_True_Name_Bloc_Dynamique(database, ta, br)
                                                End Using
                                                For i = 0 To DataGridView_Liste_variable.RowCount - 1
                                                    Dim Str_nom_bloc As String = DataGridView_Liste_variable.Item("Column_Name", i).Value
                                                    ' InStr returns a 1-based position, or 0 when the
                                                    ' text is absent, and CompareMethod.Text ignores
                                                    ' case. An empty or Nothing Column_Name returns 1,
                                                    ' so such a row matches every block.
                                                    Dim Value As Integer = InStr(Str_nom_bloc_dynamique, Str_nom_bloc, CompareMethod.Text)
                                                    If Value > 0 Then
                                                        ' Folio rows are imported whatever element kind is
                                                        ' requested, and the Column_Liste value actually
                                                        ' matched is stored in the new row.
                                                        If DataGridView_Liste_variable.Item("Column_Liste", i).Value = Str_equivalent Or DataGridView_Liste_variable.Item("Column_Liste", i).Value = "Repère - Folios" Then
                                                            Importer_Attribut_dans_datagridview(id, DataGridView_Liste_Element, DataGridView_Liste_variable, Str_nom_bloc_dynamique, DataGridView_Liste_variable.Item("Column_Liste", i).Value)
                                                            ' Each block reference adds at most one row to the
                                                            ' element grid.
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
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
            ' Only reads were made, so the commit just closes the transaction normally.
            ta.Commit()
        End Using
        Dim Class_outils_ As New Class_Outils()
        ' Runs once, after the scan, on the two coordinate columns filled by
        ' Importer_Attribut_dans_datagridview.
        Class_outils_.Trier_Datagridview_Deux_Colonnes(DataGridView_Liste_Element, "Column_X", "Column_Y")
    End Sub
    ''' <summary>
    ''' Appends one element-grid row for the block reference: handle, rounded position, block name,
    ''' matched label and, for a dynamic block, its visibility value.
    ''' </summary>
    Private Sub Importer_Attribut_dans_datagridview(ByRef id As Teigha.DatabaseServices.ObjectId, ByRef DataGridView_Element_a_reperer As DataGridView, ByRef DataGridView_Liste_variable As DataGridView, Str_Name_bloc As String, Str_equivalent As String)

        Using br As Teigha.DatabaseServices.BlockReference = id.GetObject(Teigha.DatabaseServices.OpenMode.ForRead, False, True)
            Dim Intindex As Integer = DataGridView_Element_a_reperer.Rows.Add()
            ' The hexadecimal handle stored here is the key that
            ' Save_description_bloc_attributs_carnet_cable uses later to find this block again.
            DataGridView_Element_a_reperer.Item("Column_HANDEL", Intindex).Value = id.Handle.ToString
            ' Coordinates are rounded to 4 decimals, so 10.123456 is stored as 10.1235.
            DataGridView_Element_a_reperer.Item("Column_X", Intindex).Value = Math.Round(br.Position.Coordinate(0), 4)
            DataGridView_Element_a_reperer.Item("Column_Y", Intindex).Value = Math.Round(br.Position.Coordinate(1), 4)
            DataGridView_Element_a_reperer.Item("Column_Nom", Intindex).Value = Str_Name_bloc
            DataGridView_Element_a_reperer.Item("Column_Equivalence", Intindex).Value = Str_equivalent
            If br.IsDynamicBlock Then
                Using dbPropCollect As Teigha.DatabaseServices.DynamicBlockReferencePropertyCollection = br.DynamicBlockReferencePropertyCollection
                    If dbPropCollect.Count > 0 Then
                        For i = 0 To dbPropCollect.Count - 1
                            'Value de la visibilité
                            If dbPropCollect(i).PropertyTypeCode.ToString = "1" Then
                                DataGridView_Element_a_reperer.Item("Column_Visibilite", Intindex).Value = dbPropCollect(i).Value
                                Exit For
                            End If
                        Next
                    End If
                End Using
            End If
        End Using

    End Sub

End Class
