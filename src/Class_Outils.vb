' Provides helpers for a Windows Forms grid editor: swapping, copying, pasting, clearing,
' duplicating, sorting and deleting DataGridView rows or cells, plus splitting '#'-delimited text,
' drawing letterboxed thumbnails and testing whether a file is locked. Most grid helpers act only
' when exactly one cell is selected, leave gray-backed cells untouched, and pass the row and
' column to Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview before
' overwriting a cell. Copy and paste work as pairs: Copier_Datagridview fills a 3-by-n array of
' text, row and column that Coller_Datagridview replays at an offset, and
' Copier_Ligne_Datagridview yields a row index that Coller_Ligne_Datagridview copies from. Option
' Compare Text makes every string comparison with = or <> in this file case-insensitive. The only
' instance state is the disposable handle.
Option Compare Text

Public Class Class_Outils
    Implements IDisposable
    'INTERFACE FORM-CLASSE
    'DECLARATION VARIABLES GLOBALES
    ''''''''''''''''''''''''NEW 4.5.3.1'''''''''''''''''''''''
    'DISPOSE PRIVE
    Private disposed As Boolean = False
    ''' <summary>
    ''' Created in the constructor and released by Dispose(True); no other member reads it.
    ''' </summary>
    Private handle As System.Runtime.InteropServices.SafeHandle

    'Constructeur
    Sub New()
        MyBase.New()
        'Attribue le handle du fichier
        Me.handle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)
    End Sub

    'Implémentation de IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs the managed cleanup path, then stops the garbage collector from queuing
        ' finalization for an object that is already cleaned up.
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    'Dispose fichier
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        'Ne libère les objets que si necessaire
        If Not Me.disposed Then
            ' The handle is released only on the explicit Dispose path (disposing True); the
            ' disposed flag makes any later call a no-op.
            If disposing Then
                'Libère le handle
                Me.handle.Dispose()
            End If
            ' Set even when disposing is False, so each instance is cleaned up at most once.
            Me.disposed = True
        End If
    End Sub


    '####################################################################################################################################################################
    '####################CLASSES INTERMEDIAIRES#########################################################################################################################
    '####################################################################################################################################################################

    'COUPER TEXTE AU FORMAT NOMENCLATURE AVEC HASTAG
    Public Function Couper_Texte_en_3_en_fonction_hastag(texte As String,
                                                         int_numero_ligne As Integer) As String
        ' Stays empty when int_numero_ligne is not 1, 2 or 3, so any other part number returns "".
        Dim String_return As String = ""
        ' Under VB string comparison, Nothing equals "", so a null input becomes empty and the
        ' loop below does not run.
        If texte = Nothing Then
            texte = ""
        End If

        'Initialier les textes séparés
        Dim Str_Un As String = ""
        Dim Str_Deux As String = ""
        Dim Str_Trois As String = ""

        'Separer la chaine de caratère en 3 chaines de caractères
        Dim Bool_Un As Boolean = True
        Dim Bool_Deux As Boolean = True
        ' Example: " A #B# C#D " gives Str_Un " A ", Str_Deux "B" and Str_Trois " C#D ", since
        ' every character after the second '#', further '#' included, goes to the third part.
        For i = 0 To texte.Length - 1
            If Bool_Un = True Then
                If texte(i) = "#" Then
                    Bool_Un = False
                Else
                    Str_Un = Str_Un & texte(i)
                End If
            Else
                If Bool_Deux = True Then
                    If texte(i) = "#" Then
                        Bool_Deux = False
                    Else
                        Str_Deux = Str_Deux & texte(i)
                    End If
                Else
                    ' Only the first two '#' act as separators; a text with fewer than two leaves
                    ' the later parts empty.
                    Str_Trois = Str_Trois & texte(i)
                End If

            End If
        Next

        'Verifier et corriger si il y a des espaces pour les 3 chaines de caractères
        If int_numero_ligne = 1 Then
            Str_Un = Epurage_texte(Str_Un)
            String_return = Str_Un
        Else
            If int_numero_ligne = 2 Then
                Str_Deux = Epurage_texte(Str_Deux)
                String_return = Str_Deux
            Else
                If int_numero_ligne = 3 Then
                    Str_Trois = Epurage_texte(Str_Trois)
                    String_return = Str_Trois
                End If
            End If
        End If
        Return String_return
    End Function

    'MONTE-DESCEND COLONNE datagridView
    Public Sub Datagridview_UP_Click(ByRef My_DataGridView As Windows.Forms.DataGridView)
        ' Swaps the selected row with the row above through Datagridview_permuter_ligne, which
        ' ignores pairs outside 0 to RowCount-2, so selecting row 0 (target -1) swaps nothing.
        If My_DataGridView.SelectedCells.Count = 1 Then
            Dim MyOutils As New Class_Outils
            MyOutils.Datagridview_permuter_ligne(My_DataGridView,
                                                 My_DataGridView.SelectedCells(0).RowIndex,
                                                 My_DataGridView.SelectedCells(0).RowIndex - 1)
            ' Moves the current cell up so the selection follows the moved row; when the target
            ' row is -1 the indexer throws and the Try discards the error.
            Try
                My_DataGridView.CurrentCell = My_DataGridView(My_DataGridView.SelectedCells(0).ColumnIndex, My_DataGridView.SelectedCells(0).RowIndex - 1)
            Catch
            End Try
        Else
            ' Zero and several selected cells show the same message and change nothing; the Exit
            ' Sub and the fall-through end the same way.
            If My_DataGridView.SelectedCells.Count = 0 Then
                MsgBox("Veuillez sélectionner une seul cellule", MsgBoxStyle.MsgBoxSetForeground, "DRANERO-BRASANIX")
                Exit Sub
            Else
                MsgBox("Veuillez sélectionner une seul cellule", MsgBoxStyle.MsgBoxSetForeground, "DRANERO-BRASANIX")
            End If
        End If
    End Sub
    Public Sub Datagridview_DOWN_Click(ByRef My_DataGridView As Windows.Forms.DataGridView)
        ' Mirror of the UP handler: swaps with the row below; with RowCount 5 and row 3 selected
        ' the target 4 is not below RowCount-1, so nothing is swapped.
        If My_DataGridView.SelectedCells.Count = 1 Then
            Dim MyOutils As New Class_Outils
            MyOutils.Datagridview_permuter_ligne(My_DataGridView,
                                                 My_DataGridView.SelectedCells(0).RowIndex,
                                                 My_DataGridView.SelectedCells(0).RowIndex + 1)
            Try
                ' Moves the current cell down to follow the row; an out-of-range target is
                ' swallowed by the empty Catch.
                My_DataGridView.CurrentCell = My_DataGridView(My_DataGridView.SelectedCells(0).ColumnIndex, My_DataGridView.SelectedCells(0).RowIndex + 1)
            Catch
            End Try
        Else
            If My_DataGridView.SelectedCells.Count = 0 Then
                MsgBox("Veuillez sélectionner une seul cellule", MsgBoxStyle.MsgBoxSetForeground, "DRANERO-BRASANIX")
                Exit Sub
            Else
                MsgBox("Veuillez sélectionner une seul cellule", MsgBoxStyle.MsgBoxSetForeground, "DRANERO-BRASANIX")
            End If
        End If
    End Sub

    'NETT0YAGE TEXTE
    Private Function Epurage_texte(Str_texte As String) As String
        'Epuration des [ TEXTES ]
        If Str_texte = Nothing Then
            ' Nothing and "" both return "" before any character is indexed.
            Return ""
        End If
        If Str_texte = "" Then
            Return ""
        End If
        Try
            ' Mid(s, 2, Len-1) drops the first character; this strips one leading space before the
            ' loop below handles the rest.
            If Str_texte(0) = " " Then
                Str_texte = Mid(Str_texte, 2, Str_texte.Length - 1)
            End If
        Catch ex2 As Exception
        End Try
        Try
            ' Removes remaining leading spaces; if the text was all spaces it becomes "" and
            ' indexing (0) throws, which the Catch ends, leaving "".
            While (Str_texte(0) = " ")
                Str_texte = Mid(Str_texte, 2, Str_texte.Length - 1)
            End While
        Catch ex As Exception
        End Try
        Try
            ' Strips trailing spaces the same way; only the space character is removed, so tabs
            ' and other whitespace stay. Example: "  ab  " becomes "ab".
            While (Str_texte(Str_texte.Length - 1) = " ")
                Str_texte = Mid(Str_texte, 1, Str_texte.Length - 1)
            End While
        Catch ex As Exception
        End Try
        'Return [ TEXTES ] retour
        Return Str_texte
    End Function


    'CREER MINIATURE IMAGE DE COLLECTION PDF
    Public Sub resizeImage(path As String, save_path As String,
                           canvasWidth As Integer, canvasHeight As Integer)
        ' Every failure (unreadable source, bad canvas size, save error) is swallowed, so the
        ' caller gets no signal and no file is written.
        Try
            ' The Using blocks release the source file, the canvas bitmap and the Graphics object
            ' on every path out.
            Using _Image As System.Drawing.Image = System.Drawing.Image.FromFile(path)

                Dim originalW As Integer = _Image.Width
                Dim originalH As Integer = _Image.Height

                ' The output always has exactly canvasWidth by canvasHeight pixels; a zero or
                ' negative size makes the Bitmap constructor throw, ending in the outer Catch.
                Using resized_image As System.Drawing.Image = New Bitmap(canvasWidth, canvasHeight)
                    Using graphic_of_resized_image As Graphics = Graphics.FromImage(resized_image)

                        ' High-quality bicubic interpolation and related settings are set before
                        ' drawing; they only affect the DrawImage call below.
                        graphic_of_resized_image.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        graphic_of_resized_image.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                        graphic_of_resized_image.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                        graphic_of_resized_image.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

                        Dim percent As Double = 0
                        Dim Necessary_Width As Integer
                        Dim Necessary_Height As Integer
                        Dim Necessary_X_Position As Integer
                        Dim Necessary_Y_Position As Integer

                        ' VB's / yields Double, so these are real scale factors; the smaller one
                        ' is kept so the whole image fits inside the canvas.
                        Dim percentW As Double = canvasWidth / originalW
                        Dim percentH As Double = canvasHeight / originalH
                        If percentH < percentW Then
                            percent = percentH
                        Else
                            percent = percentW
                        End If

                        ' Example: a 400x200 image on a 100x100 canvas gives percentW 0.25 and
                        ' percentH 0.5, so percent 0.25, size 100x50, drawn at X 0 and Y 25,
                        ' centered vertically.
                        Necessary_Height = Convert.ToInt32(originalH * percent)
                        Necessary_Width = Convert.ToInt32(originalW * percent)
                        Necessary_X_Position = Convert.ToInt32((canvasWidth - (originalW * percent)) / 2)
                        Necessary_Y_Position = Convert.ToInt32((canvasHeight - (originalH * percent)) / 2)

                        ' Filling white first gives the letterbox margins a white color instead of
                        ' the bitmap's transparent default.
                        graphic_of_resized_image.Clear(Color.White)
                        graphic_of_resized_image.DrawImage(_Image,
                                                           Necessary_X_Position,
                                                           Necessary_Y_Position,
                                                           Necessary_Width,
                                                           Necessary_Height)

                        ' The encoder at index 1 of the installed-encoder list is used whatever
                        ' extension save_path has, with Quality 100 as its only parameter.
                        Dim eps As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                        Dim ep As New System.Drawing.Imaging.EncoderParameters(1)
                        ep.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 100L)
                        Try
                            resized_image.Save(save_path, eps(1), ep)
                        Catch ex As Exception
                        End Try
                    End Using
                End Using
            End Using
        Catch e As Exception
        End Try
    End Sub

    'Tri croissant pour tableau 2 colonnes
    Public Sub Trier_Datagridview_Deux_Colonnes(ByRef My_DataGridView As Windows.Forms.DataGridView,
                                                Str_colonne_First_tri As String,
                                                Str_colonne_Second_tri As String)
        'REMPLISSAGE DE LA DATATABLE
        Dim tableau As New DataTable
        ' Both columns are typed Double so the view below sorts numerically rather than as text.
        tableau.Columns.Add("X", GetType(Double))
        tableau.Columns.Add("Y", GetType(Double))
        For i = 0 To My_DataGridView.RowCount - 1
            Try
                ' Values are converted implicitly to Double; a blank or non-numeric cell throws,
                ' and the Catch leaves that grid row out of the table.
                Dim Double_x As Double = My_DataGridView(Str_colonne_First_tri, i).Value
                Dim Double_Y As Double = My_DataGridView(Str_colonne_Second_tri, i).Value
                tableau.Rows.Add(Double_x, Double_Y)
            Catch
            End Try
        Next

        ' Ascending by X, then by Y for equal X.
        tableau.DefaultView.Sort = "X, Y"

        'AJOUT COLONNE DE TRI
        Try
            ' A temporary column named Sort receives each grid row's rank below and is removed
            ' once the grid has been sorted on it; any error from adding it is discarded.
            My_DataGridView.Columns.Add("Sort", "Sort")
        Catch ex As Exception

        End Try

        'REMPLISSAGE DATAGRIDVIEW AVEC DELA DATATABLE
        Dim Myform_test As New Form_test
        ' Binding the table to DataGridView_Sort of a Form_test instance exposes its rows in the
        ' DefaultView's sorted order, which the loop below reads back.
        Myform_test.DataGridView_Sort.DataSource = tableau

        'NUMEROTATION DE LA COLONNE DE TRI
        Dim i_compteur As Integer = 0
        ' For each sorted pair, in order, the first grid row whose two columns match it and whose
        ' Sort cell is still empty gets the next rank.
        For i = 0 To Myform_test.DataGridView_Sort.RowCount - 1
            Dim Str_a As String = Myform_test.DataGridView_Sort("X", i).Value
            Dim Str_b As String = Myform_test.DataGridView_Sort("Y", i).Value
            For j = 0 To My_DataGridView.RowCount - 1
                If My_DataGridView(Str_colonne_First_tri, j).Value = Str_a Then
                    If My_DataGridView(Str_colonne_Second_tri, j).Value = Str_b Then
                        Dim Str As String = My_DataGridView("Sort", j).Value
                        ' An empty Sort cell (Nothing compares equal to "") marks a row not yet
                        ' ranked, so duplicate pairs get consecutive ranks instead of the same row
                        ' matching twice. Example: rows (2,1), (1,5), (1,3) get ranks 2, 1, 0.
                        If Str = "" Then
                            My_DataGridView("Sort", j).Value = i_compteur
                            i_compteur = i_compteur + 1
                            Exit For
                        End If
                    End If
                End If
            Next
        Next
        ' The helper form is only needed for the sorted read-back; after it is disposed the grid
        ' is sorted ascending on Sort and the column is removed.
        Myform_test.Dispose()
        'TRIER LE DATAGRIDVIEW OU VA EGALEMENT TRIER LA COLONNE DE TRI
        My_DataGridView.Sort(My_DataGridView.Columns("Sort"), System.ComponentModel.ListSortDirection.Ascending)

        'Effacer colonne
        My_DataGridView.Columns.Remove("Sort")

    End Sub
    'COPIER POUR DATAGRIDVIEW
    Public Sub Copier_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView,
                                   ByRef nbre_de_copie As Integer,
                                   ByRef liste_copier As Object)
        ' Sized from the selection count only as a first value; it is re-dimensioned to the
        ' selection's bounding rectangle once the bounds are known.
        Dim array_liste(2, MyDatagridview.SelectedCells.Count - 1) As String
        ' Overwritten at the end with the index of the last filled slot.
        nbre_de_copie = MyDatagridview.SelectedCells.Count - 1
        ' Min and max start at opposite extremes so the first selected cell sets them; with no
        ' selection and at least one column, the mins stay above the maxes and nothing is copied.
        Dim int_row_max As Integer = 0
        Dim int_row_min As Integer = MyDatagridview.Rows.Count
        Dim int_column_min As Integer = MyDatagridview.Columns.Count
        Dim int_column_max As Integer = 0

        If MyDatagridview.SelectedCells.Count > 0 Then
            For i = 0 To MyDatagridview.SelectedCells.Count - 1
                If int_row_min > MyDatagridview.SelectedCells(i).RowIndex Then
                    int_row_min = MyDatagridview.SelectedCells(i).RowIndex
                End If
                If int_row_max < MyDatagridview.SelectedCells(i).RowIndex Then
                    int_row_max = MyDatagridview.SelectedCells(i).RowIndex
                End If
                If int_column_min > MyDatagridview.SelectedCells(i).ColumnIndex Then
                    int_column_min = MyDatagridview.SelectedCells(i).ColumnIndex
                End If
                If int_column_max < MyDatagridview.SelectedCells(i).ColumnIndex Then
                    int_column_max = MyDatagridview.SelectedCells(i).ColumnIndex
                End If
            Next
            ' One slot per cell of the bounding rectangle: selected cells at (row 2, col 1) and
            ' (row 4, col 3) give 3x3 = 9 slots, and unselected cells inside the rectangle are
            ' copied too.
            ReDim array_liste(2, (int_row_max - int_row_min + 1) * (int_column_max - int_column_min + 1) - 1)
        End If
        Dim compteur_liste As Integer = 0
        ' Row-major walk of the rectangle; hidden columns are skipped, so fewer slots than
        ' allocated may be filled and the rest stay Nothing.
        For i = int_row_min To int_row_max
            For j = int_column_min To int_column_max
                Dim text As String = ""
                If MyDatagridview.Columns(j).Visible Then
                    text = MyDatagridview(j, i).Value
                    array_liste(0, compteur_liste) = text
                    ' Row and column are stored as strings in the String array;
                    ' Coller_Datagridview converts them back to Integer.
                    array_liste(1, compteur_liste) = i
                    array_liste(2, compteur_liste) = j
                    compteur_liste = compteur_liste + 1
                End If
            Next
        Next
        ' A last index, not a count: 9 copied cells give 8, matching the paste loop's 0 To
        ' nbre_de_copie.
        nbre_de_copie = compteur_liste - 1
        liste_copier = array_liste
    End Sub
    Public Sub Copier_Ligne_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView,
                                         ByRef int_liste_ligne_copier As Integer)
        ' The row index is written to the ByRef only on success; on refusal the caller's previous
        ' value is kept.
        If MyDatagridview.SelectedCells.Count = 1 Then
            ' A gray first-column cell marks a row that may not be copied.
            If MyDatagridview.Item(0, MyDatagridview.SelectedCells(0).RowIndex).Style.BackColor <> Color.Gray Then
                int_liste_ligne_copier = MyDatagridview.SelectedCells(0).RowIndex
            Else
                MsgBox(My.Resources.Impossible_de_copier_ce_type_d, MsgBoxStyle.MsgBoxSetForeground, "DRANERO BRASANIX")
            End If
            Exit Sub
        Else
            MsgBox(My.Resources.Veuillez_sélectionner_une_seul, MsgBoxStyle.MsgBoxSetForeground, "DRANERO BRASANIX")
        End If
    End Sub
    'EFFACER VALEUR CELLULE DATAGRIDVIEW
    Public Sub Suppresion_valeur_cellule_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView)
        '''''''''''''''''''NEW 3.0'''''''''''''''''
        If MyDatagridview.SelectedCells.Count > 0 Then
            ' Each selected cell that is not gray is passed to the undo store with its row and
            ' column, then set to "".
            For i = 0 To MyDatagridview.SelectedCells.Count - 1
                If MyDatagridview.RowCount - 1 >= MyDatagridview.SelectedCells(i).RowIndex Then
                    If MyDatagridview.SelectedCells(i).Style.BackColor <> Color.Gray Then
                        Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(MyDatagridview,
                                                                                                 MyDatagridview.SelectedCells(i).RowIndex,
                                                                                                 MyDatagridview.SelectedCells(i).ColumnIndex)
                        MyDatagridview.SelectedCells(i).Value = ""
                    End If
                End If
            Next
        End If

    End Sub
    Public Sub Effacer_Ligne_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView)
        'nettoyage des doublons

        Dim liste_list(MyDatagridview.SelectedCells.Count - 1) As String
        ' Collects each distinct row of the selection once, since several selected cells may share
        ' a row; rows are stored as strings in the first empty slot.
        For i = 0 To MyDatagridview.SelectedCells.Count - 1
            Dim int_row As Integer = MyDatagridview.SelectedCells.Item(i).RowIndex
            Dim bool_sortir As Boolean = False
            For j = 0 To liste_list.Length - 1
                ' Stored strings are converted back to Double to compare with the row index;
                ' unused slots are Nothing and skipped.
                If liste_list(j) IsNot Nothing AndAlso CType(liste_list(j), Double) = int_row Then
                    bool_sortir = True
                End If
            Next
            If bool_sortir = False Then
                For j = 0 To liste_list.Length - 1
                    If liste_list(j) Is Nothing Then
                        liste_list(j) = int_row
                        Exit For
                    End If
                Next
            End If
        Next

        'SUPPRESSION
        For vv = 0 To liste_list.Length - 1
            Dim int_row As Integer
            ' Clears every cell of the row from the last column to the first, skipping gray cells
            ' and the column named HANDLE_DEPART; each cleared cell goes to the undo store first.
            If Not liste_list(vv) Is Nothing Then
                int_row = liste_list(vv)
                For i = 0 To MyDatagridview.ColumnCount - 1
                    If MyDatagridview(MyDatagridview.ColumnCount - 1 - i, int_row).Style.BackColor <> Color.Gray Then
                        If MyDatagridview.Columns(MyDatagridview.ColumnCount - 1 - i).Name <> "HANDLE_DEPART" Then
                            Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(MyDatagridview,
                                                                                                     int_row,
                                                                                                     MyDatagridview.ColumnCount - 1 - i)
                            MyDatagridview(MyDatagridview.ColumnCount - 1 - i, int_row).Value = ""
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    'COLLER POUR DATAGRIDVIEW
    Public Sub Coller_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView,
                                   ByRef nbre_de_copie As Integer,
                                   ByRef liste_copier As Object, Optional Bool_inserer_ligne_fin_tableau As Boolean = False)
        ' Needs exactly one selected cell as the paste anchor and a copy list; otherwise a message
        ' is shown and nothing is pasted.
        If MyDatagridview.SelectedCells.Count = 1 And liste_copier IsNot Nothing Then
        Else
            MsgBox(My.Resources.Veuillez_sélectionner_une_seul, MsgBoxStyle.MsgBoxSetForeground, "COPIER/COLLER")
            Exit Sub
        End If

        Dim final_row As Integer = 0
        Dim final_column As Integer = 0
        Dim aller_a_int_column As Integer = MyDatagridview.SelectedCells(0).ColumnIndex
        Dim aller_a_int_row As Integer = MyDatagridview.SelectedCells(0).RowIndex

        ' When appending is allowed and the anchor is the last row, a row is added first so the
        ' paste has room below it.
        If Bool_inserer_ligne_fin_tableau = True Then
            If aller_a_int_row = MyDatagridview.Rows.Count - 1 Then
                MyDatagridview.Rows.Add()
            End If
        End If

        ' The first copied cell is the top-left of the copied rectangle (visible columns only) and
        ' becomes the offset origin.
        Dim int_column_min As Integer = liste_copier(2, 0)
        Dim int_row_min As Integer = liste_copier(1, 0)

        ' Example: copied from (row 2, col 1) and pasted at (row 5, col 3) gives offsets 3 and 2,
        ' so the copied cell (row 4, col 2) lands on (row 7, col 4).
        final_column = aller_a_int_column - int_column_min
        final_row = aller_a_int_row - int_row_min

        'boucle copier, int_column et row
        For i = 0 To nbre_de_copie
            Dim int_col_boucle As Integer = liste_copier(2, i) + final_column
            Dim int_ligne_boucle As Integer = liste_copier(1, i) + final_row
            Dim text_boucle As String = liste_copier(0, i)
            ' Each time a target reaches the last row, another row is added, so a tall paste can
            ' extend the table.
            If Bool_inserer_ligne_fin_tableau = True Then
                If int_ligne_boucle = MyDatagridview.Rows.Count - 1 Then
                    MyDatagridview.Rows.Add()
                End If
            End If

            'blindage
            If int_ligne_boucle < MyDatagridview.RowCount And int_ligne_boucle >= 0 And int_col_boucle < MyDatagridview.ColumnCount Then
                Dim ty As Type = MyDatagridview.Columns(int_col_boucle).CellType
                ' Text-box columns take any text; other cell types are pasted only when the column
                ' offset is zero, so each value stays in the column it came from.
                If ty.Name = "DataGridViewTextBoxCell" Then
                    If MyDatagridview(int_col_boucle, int_ligne_boucle).Style.BackColor <> Color.Gray Then
                        ' Read-only and gray cells are left unchanged; writable ones go to the
                        ' undo store before the new text is set.
                        If MyDatagridview(int_col_boucle, int_ligne_boucle).ReadOnly = False Then
                            Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(MyDatagridview,
                                                                                                     int_ligne_boucle, int_col_boucle)
                            MyDatagridview(int_col_boucle, int_ligne_boucle).Value = text_boucle
                        Else

                        End If
                    End If
                Else
                    If final_column = 0 Then
                        If MyDatagridview(int_col_boucle, int_ligne_boucle).Style.BackColor <> Color.Gray Then
                            If MyDatagridview(int_col_boucle, int_ligne_boucle).ReadOnly = False Then
                                Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(MyDatagridview,
                                                                                                     int_ligne_boucle, int_col_boucle)
                                MyDatagridview(int_col_boucle, int_ligne_boucle).Value = text_boucle
                            Else

                            End If
                        End If
                    Else
                        ' A shifted paste into a non-text column stops the whole paste, and cells
                        ' already written earlier in the loop keep their new values.
                        MsgBox(My.Resources.Impossible_de_modifier_la_list & ": collage arrété", MsgBoxStyle.MsgBoxSetForeground, My.Resources.Impossible)
                        Exit Sub
                    End If
                End If
            End If
        Next
    End Sub
    Public Sub Coller_Ligne_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView,
                                         int_row_ligne_modele As Integer)

        ' The target row is the single selected cell's row.
        If MyDatagridview.SelectedCells.Count = 1 Then
        Else
            MsgBox(My.Resources.Veuillez_sélectionner_une_seul, MsgBoxStyle.MsgBoxSetForeground, "COPIER/COLLER")
            Exit Sub
        End If
        ' -1 means no row was copied, so nothing is pasted.
        If int_row_ligne_modele = -1 Then
            Exit Sub
        End If

        For j = 0 To MyDatagridview.ColumnCount - 1
            ' Columns whose name contains HANDLE, in any case, are never overwritten, and gray
            ' cells in the target row are kept.
            If InStr(MyDatagridview.Columns(j).Name, "HANDLE", CompareMethod.Text) = 0 Then
                If MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex).Style.BackColor <> Color.Gray Then
                    Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(MyDatagridview,
                                                                                                 MyDatagridview.SelectedCells(0).RowIndex,
                                                                                                 j)
                    MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex).Value = MyDatagridview(j, int_row_ligne_modele).Value
                End If
            End If
        Next
    End Sub
    Public Sub Dupliquer_Ligne_Aval_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView)
        If MyDatagridview.SelectedCells.Count = 1 Then
            ' Copies the selected row into the row just below; when the selected row is the last
            ' row, nothing happens.
            If MyDatagridview.SelectedCells(0).RowIndex + 1 <= MyDatagridview.RowCount - 1 Then
                For j = 0 To MyDatagridview.ColumnCount - 1
                    ' Same column and gray-cell filters as Coller_Ligne_Datagridview; each
                    ' overwritten cell goes to the undo store first.
                    If InStr(MyDatagridview.Columns(j).Name, "HANDLE", CompareMethod.Text) = 0 Then
                        If MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex + 1).Style.BackColor <> Color.Gray Then
                            Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(MyDatagridview,
                                                                                                         MyDatagridview.SelectedCells(0).RowIndex + 1,
                                                                                                         j)
                            MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex + 1).Value = MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex).Value
                        End If
                    End If
                Next
            Else
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.Veuillez_sélectionner_une_seul, MsgBoxStyle.MsgBoxSetForeground, "DRANERO BRASANIX")
        End If
    End Sub
    Public Sub Dupliquer_Ligne_Amont_Datagridview(ByRef MyDatagridview As Windows.Forms.DataGridView)
        If MyDatagridview.SelectedCells.Count = 1 Then
            ' Copies the selected row into the row just above; on row 0 nothing happens.
            If MyDatagridview.SelectedCells(0).RowIndex - 1 >= 0 Then
                For j = 0 To MyDatagridview.ColumnCount - 1
                    If InStr(MyDatagridview.Columns(j).Name, "HANDLE", CompareMethod.Text) = 0 Then
                        If MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex - 1).Style.BackColor <> Color.Gray Then
                            Form_Schema_Elec.Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(MyDatagridview,
                                                                                                         MyDatagridview.SelectedCells(0).RowIndex - 1,
                                                                                                         j)
                            MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex - 1).Value = MyDatagridview(j, MyDatagridview.SelectedCells(0).RowIndex).Value
                        End If
                    End If
                Next
            Else
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.Veuillez_sélectionner_une_seul, MsgBoxStyle.MsgBoxSetForeground, "DRANERO BRASANIX")
        End If
    End Sub
    'PERMUTER LIGNE POUR DATAGRIDVIEW
    Public Sub Datagridview_permuter_ligne(ByRef Datagridview As Windows.Forms.DataGridView,
                                           int_row1 As Integer,
                                           int_row2 As Integer)
        ' Both rows must lie between 0 and RowCount-2, so the grid's last row is never swapped;
        ' any other pair leaves the grid unchanged.
        If int_row1 >= 0 And int_row2 >= 0 And int_row1 < Datagridview.RowCount - 1 And int_row2 < Datagridview.RowCount - 1 Then
            ' Swaps through a temporary appended row: row1 into temp, row2 into row1, temp into
            ' row2, then temp is removed; only cell values move, not styles.
            Dim ligne_tempon As Integer = Datagridview.Rows.Add()
            For i = 0 To Datagridview.ColumnCount - 1
                Datagridview(i, ligne_tempon).Value = Datagridview(i, int_row1).Value
            Next
            For i = 0 To Datagridview.ColumnCount - 1
                Datagridview(i, int_row1).Value = Datagridview(i, int_row2).Value
            Next
            For i = 0 To Datagridview.ColumnCount - 1
                Datagridview(i, int_row2).Value = Datagridview(i, ligne_tempon).Value
            Next
            Datagridview.Rows.RemoveAt(ligne_tempon)
        Else
            Exit Sub
        End If

    End Sub
    Public Sub Delete_row_vide(ByRef Datagridview As Windows.Forms.DataGridView, Str_Nom_Colonne As String)

        Dim int_row_fin As Integer = Datagridview.RowCount - 1
        Dim row_tempon As Integer = 0
        ' An empty grid exits before the loop, whose stop test would otherwise compare against -1.
        If Datagridview.RowCount = 0 Then
            Exit Sub
        End If
        ' The last row is never examined; after a removal the index stays put because the next row
        ' shifts into it. Example: values a, "", "0", b, last remove the two middle rows.
        While row_tempon <> Datagridview.RowCount - 1
            If Datagridview(Str_Nom_Colonne, row_tempon).Value = Nothing Then
                Datagridview.Rows.RemoveAt(row_tempon)
            Else
                If Datagridview(Str_Nom_Colonne, row_tempon).Value = "" Then
                    Datagridview.Rows.RemoveAt(row_tempon)
                Else
                    If Datagridview(Str_Nom_Colonne, row_tempon).Value = "0" Then
                        Datagridview.Rows.RemoveAt(row_tempon)
                    Else
                        row_tempon = row_tempon + 1
                    End If
                End If
            End If

        End While

    End Sub
    Public Sub Delete_row_selectionner(ByRef DataGridView_Nomenclature As Windows.Forms.DataGridView,
                                      Str_Nom_colonne_unique As String)

        ' Collects distinct selected rows, asks for confirmation with a summary, then removes rows
        ' matched through the key column Str_Nom_colonne_unique.
        If DataGridView_Nomenclature.SelectedCells.Count > 0 Then
            Dim liste_array_id As String()
            Dim liste_array_id_acad As String()
            Dim liste_str As String = ""
            ' Both arrays hold one slot per selected cell; slots left after de-duplication stay
            ' Nothing.
            ReDim liste_array_id(DataGridView_Nomenclature.SelectedCells.Count - 1)
            ReDim liste_array_id_acad(DataGridView_Nomenclature.SelectedCells.Count - 1)

            Dim i_increment_donnee As Integer = 0
            For i = 0 To DataGridView_Nomenclature.SelectedCells.Count - 1
                Dim ligne_choix As Integer = DataGridView_Nomenclature.SelectedCells(i).RowIndex

                Dim Bool_verif As Boolean = False
                For j = 0 To UBound(liste_array_id)
                    ' The stored ids are zero-padded strings converted back to numbers for the
                    ' comparison, so a row selected through several cells is listed only once.
                    If ligne_choix = liste_array_id(j) And liste_array_id(j) <> Nothing Then
                        Bool_verif = True
                        Exit For
                    End If
                Next

                If Bool_verif = False Then
                    ' Pads the row to three digits (7 becomes "007", 42 becomes "042") so string
                    ' sorting matches numeric order for rows up to 999.
                    If ligne_choix < 10 Then
                        liste_array_id(i_increment_donnee) = "00" & ligne_choix
                    Else
                        If ligne_choix < 100 Then
                            liste_array_id(i_increment_donnee) = "0" & ligne_choix
                        Else
                            liste_array_id(i_increment_donnee) = ligne_choix
                        End If
                    End If
                    ' Key is a fixed prefix, the padded row and the row's unique-column text,
                    ' built in the same slot as the id so both arrays stay filled in step.
                    liste_array_id_acad(i_increment_donnee) = "DRANERO" & liste_array_id(i_increment_donnee) & Convert.ToString(DataGridView_Nomenclature.Item(Str_Nom_colonne_unique, DataGridView_Nomenclature.SelectedCells(i).RowIndex).Value)

                    'PERMET DE FAIRE UNE LISTE DES ELEMENTS SUPPRIMES
                    Dim String_Test As String = ""
                    ' The Try leaves String_Test empty when the selected cell's value cannot be
                    ' read as a String.
                    Try
                        String_Test = DataGridView_Nomenclature.SelectedCells(i).Value
                    Catch
                    End Try

                    ' Adds one "Ligne<n> : value" line per distinct row to the confirmation text.
                    liste_str = liste_str & vbCrLf & "Ligne" & ligne_choix & " : " & String_Test
                    i_increment_donnee = i_increment_donnee + 1
                End If

            Next
            ' Sorts both arrays; unused Nothing slots are skipped later by the <> Nothing test.
            Array.Sort(liste_array_id)
            Array.Sort(liste_array_id_acad)

            Dim int_longeur_liste As Integer = liste_str.Count
            ' A summary over 300 characters keeps its first 200, a separator and the tail from
            ' position Count-100: a 500-character text keeps characters 1 to 200 and 400 to 500.
            If int_longeur_liste > 300 Then
                Dim FULL_Text As String = liste_str
                liste_str = Mid(FULL_Text, 1, 200) & vbCrLf & "à" & vbCrLf & Mid(FULL_Text, liste_str.Count - 100, liste_str.Count)
            End If
            Dim RealRep As Microsoft.VisualBasic.MsgBoxResult = MsgBox(
                        My.Resources.Etes_vous_sûr_de_vouloir_suppr & i_increment_donnee & "ligne(s) ?" &
                        " ( Pour informations le ou les élements seront seulement supprimés du tableau et non du fichier DWG )" & vbCrLf &
                        liste_str _
                        , MsgBoxStyle.OkCancel, My.Resources.Suppresion_ligne)

            ' On OK, for each collected entry the grid is scanned for the first row whose
            ' unique-column text equals the stored key minus its first six characters, and that
            ' row is removed; Cancel removes nothing.
            If RealRep = MsgBoxResult.Ok Then
                For i = 0 To UBound(liste_array_id_acad)
                    If liste_array_id(i) <> Nothing Then
                        For j = 0 To DataGridView_Nomenclature.RowCount - 1
                            Dim str As String = liste_array_id_acad(i)
                            Dim Right_str As String = Right(str, str.Length - 6)
                            If Convert.ToString(DataGridView_Nomenclature(Str_Nom_colonne_unique, j).Value) = Right_str Then
                                DataGridView_Nomenclature.Rows.RemoveAt(j)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    'VERIFIER SI FICHIER EST DEJA OUVERT
    Public Function FileInUse(ByVal MonFichier As String) As Boolean
        ' Stays False for a missing file, so only an existing file that cannot be opened
        ' exclusively counts as in use.
        Dim Retour As Boolean = False
        If IO.File.Exists(MonFichier) Then
            Try
                ' FreeFile gives an unused file number; the file is opened for read-write with
                ' LockReadWrite and closed at once, so any failure, access denial included, makes
                ' the result True.
                Dim NuFic As Integer = FreeFile()
                FileOpen(NuFic, MonFichier, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite, -1)
                FileClose(NuFic)
            Catch
                Retour = True
                Exit Try
            End Try
        End If
        Return Retour
    End Function

End Class
