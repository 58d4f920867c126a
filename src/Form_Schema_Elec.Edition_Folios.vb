' Handles the electrical schema form's menu and button actions on the open DWG: switching to a
' fresh blank drawing, renaming, inserting and deleting folios, writing cabinet and revision data,
' and launching targets stored in button tags. Most actions are gated on bool_open_dwg and work on
' the shared Teigha database in db. They hand the drawing work to helper classes created in short
' Using blocks. Handlers that change the drawing set Bool_modification_du_dwg to record that it
' differs from what was loaded. Option Compare Text makes the = and <> string comparisons below
' case-insensitive.
Option Compare Text
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.GraphicsSystem
Imports Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when a DWG is open. It offers to save first, then asks whether to open the current
    ''' file in the external drawing software. Answering No leaves everything as it is. Answering
    ''' Yes launches the file and then replaces the form's drawing with a freshly created blank one.
    ''' </summary>
    Public Sub Open_fichier_AUTOCAD() Handles ToolStripMenuItem_opendwg.Click
        If bool_open_dwg = True Then
            If Proposer_Enregistrement() = MsgBoxResult.Cancel Then
                Exit Sub
            End If

            If MsgBox("Souhaitez vous ouvrir le fichier DWG dans votre logiciel de dessin ?", MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then
                ' Sans logiciel associé aux fichiers DWG, le fichier est tout de même libéré ci-dessous.
                Try
                    ' This runs before FileName is overwritten with the blank template path, so it
                    ' still points at the current drawing. The shell opens it with whatever
                    ' application is associated with the extension.
                    Call Process.Start(OpenFileDialog_DWG.FileName)
                Catch ex As System.ComponentModel.Win32Exception
                    ' A missing file association surfaces as Win32Exception. The message is shown
                    ' and the switch to the blank drawing still goes ahead.
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "DRANERO-BrasaNix")
                End Try
            Else
                Exit Sub
            End If

            Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix

            ' From here on the form works on the blank template path from Path_fichier_vide_dwg.
            ' That path is passed to Creation_Bac_DRANERO_File_DWG before being opened.
            OpenFileDialog_DWG.FileName = CLass_brasanix.Path_fichier_vide_dwg()

            Using DRANERO_TEIGHA As New Class_DRANERO_Teigha

                DRANERO_TEIGHA.Creation_Bac_DRANERO_File_DWG(OpenFileDialog_DWG.FileName)


            End Using

            ' Forcing a collection and waiting for finalizers lets released Teigha objects run
            ' their cleanup before the current database is disposed and the new file is opened.
            GC.Collect()
            GC.WaitForPendingFinalizers()

            ' Teigha errors raised while disposing are swallowed, so opening the blank file
            ' proceeds regardless.
            If Not db = Nothing Then
                Try
                    ' Dispose de l'instance si elle existe
                    db.Dispose()

                    ' forcer le garbage collector pour supprimer l'instance
                    GC.Collect()
                Catch ex As Teigha.Runtime.Exception
                End Try
            End If


            Using DRANERO_TEIGHA As New Class_DRANERO_Teigha

                DRANERO_TEIGHA.Open_DWG(db, hDevice, lm, ToolStripComboBox_Liste_presentation, panel1, OpenFileDialog_DWG.FileName, ToolStripComboBox_Liste_presentation, True, False)

            End Using


            Reset_appli()
            ' The title returns to the default resource text once the blank drawing is loaded and
            ' the form is reset.
            Me.Text = My.Resources.DRANERO_BrasaNix_Schéma_Electrique

        End If


    End Sub

    ''' <summary>
    ''' Each of these button handlers passes its own Tag straight to Process.Start, so the button
    ''' opens whatever target was stored in that Tag. An empty or unresolvable Tag raises an
    ''' exception at this call.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button6.Tag)
    End Sub

    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button4.Tag)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button5.Tag)
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button7.Tag)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button8.Tag)
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button10.Tag)
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button11.Tag)
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button9.Tag)
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button12.Tag)
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button13.Tag)
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button14.Tag)
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button15.Tag)
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix
        Call Process.Start(Button16.Tag)
    End Sub

    Private Sub Button_valider_maj_icc_Click(sender As Object, e As EventArgs) Handles Button_valider_maj_icc.Click

        Mise_a_jour_icc()


    End Sub

    ''' <summary>
    ''' Copies fifteen cabinet text boxes into the open drawing. Mise_a_jour_informations_ARMOIRE
    ''' takes them positionally as strings, so reordering the arguments on either side swaps fields
    ''' without any error. Nothing happens when no DWG is open.
    ''' </summary>
    Public Sub Mise_a_jour_icc()

        If bool_open_dwg = True Then

            Using DRANERO_outil As New Class_Outils_Schema

                DRANERO_outil.Mise_a_jour_informations_ARMOIRE(db, TextBox_IK1.Text.ToString, TextBox_IK2.Text.ToString, TextBox_Régime_de_neutre.Text.ToString, TextBox_description_1.Text.ToString, TextBox_description_2.Text.ToString, TextBox_description_3.Text.ToString, TextBox_origine.Text.ToString, TextBox_Reseau.Text.ToString, TextBox_nom_coffret.Text.ToString, TextBox_Arrivée_description.Text.ToString, TextBox_Arrivée_type_cable.Text.ToString, TextBox_Arrivée_cable.Text.ToString, TextBox_Arrivée_longueur.Text.ToString, TextBox_Arrivée_puissance.Text.ToString, TextBox_Arrivée_commentaire.Text.ToString)

            End Using

            ' The confirmation is shown only while Bool_afficher_message is True; the drawing is
            ' marked modified either way.
            If Bool_afficher_message = True Then
                MsgBox(My.Resources.Traitement_terminé, MsgBoxStyle.Information, "DRANERO-BRASANIX")
            End If

            Bool_modification_du_dwg = True

        End If


    End Sub

    ''' <summary>
    ''' Renames a folio node that has no children. A node with children gets the "select a folio"
    ''' message, and having no selection at all gets a different message.
    ''' </summary>
    Private Sub RenomerLeFolioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenomerLeFolioToolStripMenuItem.Click


        If bool_open_dwg = True Then

            If TreeView_Folio.SelectedNode IsNot Nothing Then

                If TreeView_Folio.SelectedNode.Nodes.Count = 0 Then


                    Dim Message As String = TreeView_Folio.SelectedNode.Text

                    Dim Presentation As String = ""
                    ' Node text may carry an 11-character prefix ending in a dash at index 10. For
                    ' "0123456789- Moteur", Presentation becomes "0123456789-" and Message becomes
                    ' "Moteur", dropping the prefix and the one character after it. Texts of 10
                    ' characters or fewer, or with another character at index 10, are edited whole
                    ' with an empty prefix.
                    If Message.Count > 10 Then
                        If Message.Chars(10) = "-" Then
                            Presentation = Message.ToString.Remove(11)
                            Message = Message.ToString.Remove(0, 12)
                        End If
                    End If

                    Dim resultat As String = ""
                    resultat = InputBox("Merci de définir un nom à votre folio", "Nom folio", Message)


                    ' InputBox returns an empty string both on Cancel and on an empty entry, so
                    ' either case leaves the node and the drawing untouched.
                    If resultat = "" Then
                        Exit Sub
                    End If

                    If resultat <> "" Then
                        ' Rebuilds the label as prefix, a space and the new name, for example
                        ' "0123456789- Pompe". Without a prefix the label starts with a space.
                        TreeView_Folio.SelectedNode.Text = Presentation & " " & resultat

                    End If


                    Using DRANERO_outil As New Class_Outils_Schema


                        ' Only the bare name is stored in the drawing. The node's Name, not its
                        ' displayed text, identifies which folio to update.
                        DRANERO_outil.Mise_a_jour_informations_nom_du_folio(db, resultat, TreeView_Folio.SelectedNode.Name.ToString)

                    End Using

                    Bool_modification_du_dwg = True
                Else
                    MsgBox("Merci de sélectionner un folio", MsgBoxStyle.Information, "DRANERO-BrasaNix")
                End If

            Else
                MsgBox("Merci de sélectionner qu’un folio", MsgBoxStyle.Information, "DRANERO-BrasaNix")
            End If

        End If


    End Sub



    ''' <summary>
    ''' Inserts the number of cable-book folios typed in the toolstrip box, then resets the box to 1
    ''' for the next insertion. CInt rounds a fractional entry and raises an overflow for values
    ''' outside the Integer range.
    ''' </summary>
    Private Sub InsérerUnFolioCarnetDeCâbleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsérerUnFolioCarnetDeCâbleToolStripMenuItem.Click

        If bool_open_dwg = True Then

            ' An empty or non-numeric folio count inserts nothing.
            If Not IsNumeric(ToolStripTextBox_Nbre_folio.Text) Then Exit Sub
            Dim Nbre_folio As Integer = CInt(ToolStripTextBox_Nbre_folio.Text)

            ' The drawing is marked modified before the creation call, so it stays flagged even if
            ' that call fails partway.
            Bool_modification_du_dwg = True

            Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Carnet_cables, Nbre_folio)

            ToolStripTextBox_Nbre_folio.Text = 1

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the cable-book insertion, creating folios of the Sommaire_0 kind.
    ''' </summary>
    Private Sub InsérerUnFolioSommaire0À50ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsérerUnFolioSommaire0À50ToolStripMenuItem.Click

        If bool_open_dwg = True Then

            If Not IsNumeric(ToolStripTextBox_Nbre_folio.Text) Then Exit Sub
            Dim Nbre_folio As Integer = CInt(ToolStripTextBox_Nbre_folio.Text)

            Bool_modification_du_dwg = True

            Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Sommaire_0, Nbre_folio)

            ToolStripTextBox_Nbre_folio.Text = 1

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the cable-book insertion, creating folios of the Sommaire_50 kind.
    ''' </summary>
    Private Sub InsérerUnFolioSommaire50À100ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsérerUnFolioSommaire50À100ToolStripMenuItem.Click

        If bool_open_dwg = True Then


            If Not IsNumeric(ToolStripTextBox_Nbre_folio.Text) Then Exit Sub
            Dim Nbre_folio As Integer = CInt(ToolStripTextBox_Nbre_folio.Text)

            Bool_modification_du_dwg = True

            Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Sommaire_50, Nbre_folio)

            ToolStripTextBox_Nbre_folio.Text = 1

        End If

    End Sub

    Private Sub Button_verif_NC_Click(sender As Object, e As EventArgs) Handles Button_verif_NC.Click

        Note_de_calcul_VERIFICATION_avec_votre_model()

    End Sub

    ''' <summary>
    ''' Fills the project fields from the opened file's name by splitting it on "-" into tab, which
    ''' holds indices 0 to 30. Consecutive dashes leave a slot Nothing. For
    ''' "P12-a-b-c-CLIENT-SERV-TITRE-d-e-PLAN.dwg", tab(0) is "P12", tab(4) "CLIENT", tab(5) "SERV",
    ''' tab(6) "TITRE" and tab(9) "PLAN.dwg".
    ''' </summary>
    Private Sub Remplir_affaire_depuis_nom_fichier()


        Dim FILENAME As String = OpenFileDialog_DWG.SafeFileName
        Dim tab(30) As String
        Dim count As Integer = 0
        For i As Integer = 0 To FILENAME.Length - 1
            If FILENAME.Chars(i) = "-" Then
                count = count + 1
            Else
                tab(count) = tab(count) & FILENAME.Chars(i)
            End If
        Next

        TextBox_numero_affaire.Text = "07/10/2019"
        TextBox_nom_client.Text = tab(4)
        TextBox_service_client.Text = tab(5)
        TextBox_titre_affaire.Text = tab(6)
        TextBox_ss_titre_affaire.Text = "A"
        ' When tab(9) already holds the extension it is the last segment and just loses ".dwg".
        ' Otherwise the plan title joins tab(9) and tab(10) with a dash, stripping the extension
        ' from both.
        If tab(9) Is Nothing Then
            TextBox_titre_plan.Text = ""
        ElseIf tab(9).Contains(".dwg") Then
            TextBox_titre_plan.Text = tab(9).Replace(".dwg", "")
        Else
            TextBox_titre_plan.Text = tab(9).Replace(".dwg", "") & "-" & tab(10).Replace(".dwg", "")
        End If

        TextBox_ss_titre_plan.Text = "SCHEMA ELECTRIQUE TD EL"
        TextBox_numero_plan.Text = tab(0)


        MsgBox("ok")
    End Sub


    ''' <summary>
    ''' Deletes the selected folio after confirmation, then rebuilds the folio tree and the feeder
    ''' grid from the drawing. The modified flag is set and both views are refreshed even when the
    ''' user declines.
    ''' </summary>
    Private Sub ToolStripButton_supprimer_folio_Click(sender As Object, e As EventArgs) Handles ToolStripButton_supprimer_folio.Click

        If bool_open_dwg = True Then

            Bool_modification_du_dwg = True

            If TreeView_Folio.SelectedNode IsNot Nothing Then

                If MsgBox(My.Resources.Confirmer_la_supprésion_du_fol & TreeView_Folio.SelectedNode.Text, MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then

                    ' The node Name is kept in nom_folio for the block removal, which runs after
                    ' Suppression_folio. Both calls therefore receive the same identifier.
                    Dim nom_folio As String = TreeView_Folio.SelectedNode.Name


                    Using DRANERO_supprime_schema As New Class_Insertion_Modification_Schema

                        DRANERO_supprime_schema.Suppression_folio(db, TreeView_Folio.SelectedNode.Name)

                    End Using


                    Using DRANERO_supprime_schema As New Class_Insertion_Modification_Schema

                        ' New Point3d is the origin (0,0,0).
                        DRANERO_supprime_schema.Suppresion_Schema_Elec_Bloc(Me.db, nom_folio, New Point3d)

                    End Using


                End If

                Using DRANERO_read_Schema As New Class_Outils_Schema

                    DRANERO_read_Schema.Liste_Folios_Dans_TreeView(db, TreeView_Folio)

                End Using

                ' bool_modif_Datagridview is held False only while the grid is refilled from the
                ' drawing, and set back to True afterward.
                bool_modif_Datagridview = False


                Using DRANERO_Read_save_schema As New Class_Read_Save_Schema

                    DRANERO_Read_save_schema.Read_Schema_pour_remplir_datagridview_départ(db, DataGridView_Départs)

                End Using

                bool_modif_Datagridview = True


            Else
                MsgBox(My.Resources.Merci_de_sélectionner_une_prés, MsgBoxStyle.Information, "DRANERO BrasaNix")
            End If

        End If


    End Sub


    ''' <summary>
    ''' Starts a new schema: it offers to save, then replaces the current drawing with a freshly
    ''' created blank template in the same sequence as Open_fichier_AUTOCAD. It then opens the
    ''' configuration dialog. Unlike that action, it runs even when no DWG is open and does not
    ''' offer to launch the old file.
    ''' </summary>
    Public Sub Unifilaire_ou_multifilaire()

        If Proposer_Enregistrement() = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ''''Création du bac

        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix

        OpenFileDialog_DWG.FileName = CLass_brasanix.Path_fichier_vide_dwg()

        Using DRANERO_TEIGHA As New Class_DRANERO_Teigha

            DRANERO_TEIGHA.Creation_Bac_DRANERO_File_DWG(OpenFileDialog_DWG.FileName)


        End Using

        ' Same release sequence as in Open_fichier_AUTOCAD: finalizers run and the old database is
        ' disposed, with Teigha errors swallowed, before the blank file is opened.
        GC.Collect()
        GC.WaitForPendingFinalizers()

        If Not db = Nothing Then
            Try
                ' Dispose de l'instance si elle existe
                db.Dispose()

                ' forcer le garbage collector pour supprimer l'instance
                GC.Collect()
            Catch ex As Teigha.Runtime.Exception
            End Try
        End If


        Using DRANERO_TEIGHA As New Class_DRANERO_Teigha

            DRANERO_TEIGHA.Open_DWG(db, hDevice, lm, ToolStripComboBox_Liste_presentation, panel1, OpenFileDialog_DWG.FileName, ToolStripComboBox_Liste_presentation, True, False)

        End Using

        Reset_appli()
        Me.Text = My.Resources.DRANERO_BrasaNix_Schéma_Electrique

        Dim My_form As New Dialog_Configurer

        ' ShowDialog blocks until the configuration dialog closes, so the blank drawing is already
        ' loaded while the user configures it.
        My_form.ShowDialog()

    End Sub


    ''' <summary>
    ''' Writes the revision entered in the multi-print dialog into the first empty row of the
    ''' revision grid, then saves the whole grid into the drawing. A row counts as empty when all
    ''' five cells are Nothing or hold only spaces, so a row whose cells are " " is reused. Spaces
    ''' are removed only for that test; the cells themselves are not changed.
    ''' </summary>
    Private Sub Modifie_indice_suivant_form_multi_impression(My_form_liste_fichier As Dialog_Imprimer_plusieurs_schémas)

        For Line As Integer = 0 To Me.DataGridView_Indice.Rows.Count - 1

            Dim Date_Indice As String = Me.DataGridView_Indice.Item("Column_Date", Line).Value
            Dim Description_Indice As String = Me.DataGridView_Indice.Item("Column_Description", Line).Value
            Dim Dessiné_Indice As String = Me.DataGridView_Indice.Item("Column_Dessiné", Line).Value
            Dim Verifié_Indice As String = Me.DataGridView_Indice.Item("Column_Verifié", Line).Value
            Dim Approuvé_Indice As String = Me.DataGridView_Indice.Item("Column_Approuvé", Line).Value

            ' In VB, a String compared with = Nothing is also True for an empty string, so both
            ' cases become "".
            If Date_Indice = Nothing Then

                Date_Indice = ""
            Else
                Date_Indice = Date_Indice.Replace(" ", "")

            End If

            If Description_Indice = Nothing Then

                Description_Indice = ""
            Else
                Description_Indice = Description_Indice.Replace(" ", "")

            End If

            If Dessiné_Indice = Nothing Then

                Dessiné_Indice = ""
            Else
                Dessiné_Indice = Dessiné_Indice.Replace(" ", "")

            End If

            If Verifié_Indice = Nothing Then

                Verifié_Indice = ""
            Else
                Verifié_Indice = Verifié_Indice.Replace(" ", "")

            End If

            If Approuvé_Indice = Nothing Then

                Approuvé_Indice = ""
            Else
                Approuvé_Indice = Approuvé_Indice.Replace(" ", "")

            End If

            If Date_Indice = "" Then
                If Description_Indice = "" Then
                    If Dessiné_Indice = "" Then
                        If Verifié_Indice = "" Then
                            If Approuvé_Indice = "" Then

                                Me.DataGridView_Indice.Item("Column_Date", Line).Value = My_form_liste_fichier.TextBox_Date.Text
                                Me.DataGridView_Indice.Item("Column_Description", Line).Value = My_form_liste_fichier.TextBox_Description.Text
                                Me.DataGridView_Indice.Item("Column_Dessiné", Line).Value = My_form_liste_fichier.TextBox_dessiné_par.Text
                                Me.DataGridView_Indice.Item("Column_Verifié", Line).Value = My_form_liste_fichier.TextBox_Validé_par.Text
                                Me.DataGridView_Indice.Item("Column_Approuvé", Line).Value = My_form_liste_fichier.TextBox_Approuvé_par.Text
                                ' Exit For stops after the first empty row, so one call fills at
                                ' most one revision.
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If

        Next

        Using DRANERO_outil As New Class_Outils_Schema

            ' Runs after the loop whether or not a row was filled, sending the full grid to the
            ' drawing even when every row already had content.
            DRANERO_outil.Mise_a_jour_informations_Indice_de_revision(db, Me.DataGridView_Indice)

        End Using


    End Sub

End Class
