' Opens an existing drawing or creates a new one, loads its data into the form's grids, tree view
' and text boxes, and handles saving, closing, navigation, progress display and the
' numbering-example labels. Lancement_application calls Reset_appli, disposes the previous Teigha
' database held in db, opens the file through Class_DRANERO_Teigha into db and hDevice, and then
' runs the helper classes' read steps in a fixed order. The steps share form state: db, hDevice,
' OpenFileDialog_DWG.FileName as the current path, and Bool_modification_du_dwg, which is True
' when unsaved changes exist. Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Teigha.GraphicsSystem
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports Teigha.BoundaryRepresentation
Imports Microsoft.Office.Interop
Imports DordeZa.Class_Outils_Schema
Imports DordeZa.CLass_Create_Point
Imports DordeZa.Class_Read_Save_Schema
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Imports DRANERO.Class_Creation_actions
Imports UnikeyNS


Partial Public Class Form_Schema_Elec
    Inherits Form

#Region "Lancer une application"

    ''' <summary>
    ''' Sets Bool_lancement_ok to True only when a file was opened and loading completed. It sets it
    ''' to False when the open dialog is cancelled or when the open step asks for the form to close.
    ''' Cancelling the save dialog for a new file leaves the value the caller passed in.
    ''' </summary>
    Public Sub Lancement_application(ByRef Bool_lancement_ok As Boolean, Str_adresse_dwg As String, Optional Str_adresse_fichier As String = "")

        ' Holds either a dialog result or a forced Ok. DialogResult.OK and MsgBoxResult.Ok share
        ' the value 1, so the comparisons below work for both.
        Dim MsgBox_Resultat As MsgBoxResult

        'lancement soit par un fichier existant, soit par une création de fichier

        If Bool_New_fichier_dwg = True Then
            'Création d'un fichier DWG
            SaveFileDialog_DWG.FileName = "NEW SCHEMA ELEC.dwg"
            ' For a new file, the save dialog sets the target path first, and the file is created
            ' before the common open sequence below runs.
            MsgBox_Resultat = SaveFileDialog_DWG.ShowDialog
            If MsgBox_Resultat = MsgBoxResult.Ok Then
                Creer_nouveau_fichier_dwg(MsgBox_Resultat, Str_adresse_dwg)
                Bool_modification_du_dwg = True
                ' Bool_modification_du_dwg is set so that a brand new file triggers the save
                ' prompt on close even if nothing else is edited.
                Creation_logo_Maj_form()
            Else
                Exit Sub
            End If
        Else
            If Str_adresse_fichier = "" Then
                'pour ouvrir un DWG
                MsgBox_Resultat = OpenFileDialog_DWG.ShowDialog()
            Else
                'pour ouvrir un DWG par double clique, ou glisser déposer, ou bouton récents
                OpenFileDialog_DWG.FileName = Str_adresse_fichier
                ' A path supplied by the caller skips the dialog and counts as accepted. It
                ' becomes the current path through OpenFileDialog_DWG.FileName, which all later
                ' steps read.
                MsgBox_Resultat = MsgBoxResult.Ok
            End If
        End If


        If MsgBox_Resultat = MsgBoxResult.Ok Then
            'fichier à ouvrir = Openfildialog_dwg.filename
            'fichier pour enregistrer = savefildialog_dwg.filename


            Dim Bool_fermer_appli_declare As Boolean = False
            ' Reset_appli remet Bool_New_fichier_dwg à False : la valeur est gardée pour la fin.
            Dim Bool_nouveau_fichier As Boolean = Bool_New_fichier_dwg

            Reset_appli()

            ' The title shows OpenFileDialog_DWG.FileName, so a new file must already have that
            ' path set by the time this line runs.
            Me.Text = "DRANERO-BrasaNix - " & OpenFileDialog_DWG.FileName

            ' Unreferenced objects from the previous drawing are collected and their finalizers
            ' run before the old database is disposed below.
            GC.Collect()
            GC.WaitForPendingFinalizers()


            ' Only a non-null database is disposed. A Teigha exception during disposal is
            ' swallowed so that the new file can still be opened.
            If (db = Nothing) = False Then
                Try
                    db.Dispose()
                    GC.Collect()
                Catch ex As Teigha.Runtime.Exception

                End Try
            End If

            'Lanche l'ouverture de AUTOCAD
            Using Class_Teigha_Interface As New Class_DRANERO_Teigha
                ' Fills db, hDevice, lm and the layout combo box for the chosen file. It may set
                ' Bool_fermer_appli_declare, which is checked only after all the loading steps
                ' below have run.
                Class_Teigha_Interface.Open_DWG(db, hDevice, lm, ToolStripComboBox_Liste_presentation, panel1,
                                                OpenFileDialog_DWG.FileName, ToolStripComboBox_Liste_presentation, True, Bool_fermer_appli_declare)
            End Using


            'vérifie que les paramètres ont bien rempli le ficher XML car pour les Maj d'autres module de DRANERO_BrasaNix vous avez besoin de vérifier si ces informations existent
            My_Form_Parametre.Intialiser_informations()

            '******
            'Vérifier si on est sur un fichier schéma FAIT AVEC EXCEL
            '******
            Dim Class_Application As New Class_Logiciel_DRANERO_Brasanix
            ' Because of Option Compare Text, the two paths match regardless of letter case.
            If Str_adresse_dwg = Class_Application.Path_Schema_Elec_SAVE_DRANERO_DWG_EXCEL Then
                My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True
            End If

            'trouver point de départ dessin
            Using Class_Read_Save_Schema_var As New Class_Read_Save_Schema

                ' The drawing's start limit is stored in Double_debut_schema for later use by
                ' other parts of the form.
                Double_debut_schema = Class_Read_Save_Schema_var.Trouver_Limite_dessin_DRANERO(db)

            End Using

            '--------------------------------------
            'REMPLISSAGE DU TREEVIEW ELEC
            '--------------------------------------
            Using Class_Outils_Schema_var As New Class_Outils_Schema
                ' Builds the folio tree from the newly opened database, so it must run after
                ' Open_DWG has replaced db.
                Class_Outils_Schema_var.Liste_Folios_Dans_TreeView(db, TreeView_Folio)
            End Using
            '--------------------------------------

            '************************************************
            'BDD
            bool_modif_Datagridview = False

            Using Class_Read_Save_Schema_var As New Class_Read_Save_Schema
                ' The combo box lists of the departures grid are filled first. Phase 1 then reads
                ' the rows that use them.
                Class_Read_Save_Schema_var.Read_BD_Schema_pour_remplir_les_combobox_DEPARTS(db, DataGridView_Départs)
            End Using

            'Import des informations des XML vers TEXTBOX
            Using Class_Read_Save_Schema_var As New Class_Read_Save_Schema
                ' Reads the text box information from the XML data tied to the file path rather
                ' than from db.
                Class_Read_Save_Schema_var.Importer_les_informations_JDB(OpenFileDialog_DWG.FileName)
            End Using

            'phase 0 : Masquer le calque DRANERO_TRAIS
            Using Class_Read_Save_Schema_var As New Class_Read_Save_Schema
                Class_Read_Save_Schema_var.Masquer_calque_DRANERO_TRAIS(db)
            End Using

            'Phase 1 : lecture les informations du dessin, pour remplir le datagridview
            Using Class_Read_Save_Schema_var As New Class_Read_Save_Schema
                Class_Read_Save_Schema_var.Read_Schema_pour_remplir_datagridview_départ(db, DataGridView_Départs)
            End Using

            bool_modif_Datagridview = True
            'Lecture des informations DWG

            Using Class_Outils_Schema_var As New Class_Outils_Schema
                ' Text properties are passed directly. If the parameters are ByRef, VB copies the
                ' values back into each TextBox.Text after the call, and that is how the read
                ' fills the boxes.
                Class_Outils_Schema_var.Importations_informations_affaire(db, TextBox_numero_affaire.Text, TextBox_nom_client.Text, TextBox_service_client.Text, TextBox_titre_affaire.Text, TextBox_ss_titre_affaire.Text, TextBox_titre_plan.Text, TextBox_ss_titre_plan.Text, TextBox_numero_plan.Text)
                Class_Outils_Schema_var.Importations_informations_societe(db, TextBox_nom_societe.Text, TextBox_Adresse.Text, TextBox_Code_postal_et_ville.Text, TextBox_Contact.Text)

                'Creation tableau indice de revision
                Class_Outils_Schema_var.Importations_informations_Indice_de_revision(db, DataGridView_Indice)

                ' Fills the cabinet and supply text boxes in the same way, reading from db.
                Class_Outils_Schema_var.READ_informations_ARMOIRE(db, TextBox_IK1.Text, TextBox_IK2.Text, TextBox_Régime_de_neutre.Text, TextBox_description_1.Text, TextBox_description_2.Text, TextBox_description_3.Text, TextBox_origine.Text, TextBox_Reseau.Text, TextBox_nom_coffret.Text, TextBox_Arrivée_description.Text, TextBox_Arrivée_type_cable.Text, TextBox_Arrivée_cable.Text, TextBox_Arrivée_longueur.Text, TextBox_Arrivée_puissance.Text, TextBox_Arrivée_commentaire.Text)
            End Using

            'Creation .cui pour la bac a sable
            'si vous ajouter au menu label ou toolstripmenu
            'menu bac à sable ajouter les valeurs à chaque fois que l'on choisie une ressource

            Using Class_teigha_Var As New Class_DRANERO_Teigha
                ' Prepares the sandbox resource file for the path of the drawing that was just
                ' opened.
                Class_teigha_Var.Creation_Bac_DRANERO_File_DWG(OpenFileDialog_DWG.FileName)
            End Using

            ' The company details are written only into a brand new file that was not built from
            ' Excel.
            If Bool_nouveau_fichier = True And bool_schema_depuis_excel = False Then
                ' Uses the copy taken before Reset_appli, because Bool_New_fichier_dwg has already
                ' been cleared at this point. Both conditions are always evaluated, since And does
                ' not short-circuit.
                Indique_renseigne_sur_nouveau_fichier_info_societe()
            End If


            ' When the open step asked for the application to close, the form closes only after
            ' every step above has run, and the launch is reported as failed.
            If Bool_fermer_appli_declare = True Then
                Me.Close()
                Bool_lancement_ok = False
                Exit Sub
            End If

            Dim CLASS_VALIDATION_var As New Class_Validation

            ' Replace acts only on the "\Logo.jpg" literal, before it is joined to the drawing's
            ' folder. A drawing at C:\Jobs\A.dwg therefore looks for C:\Jobs\Logo.jpg.
            Dim str_chemin_logo_SCHEMA_ELEC As String = Path.GetDirectoryName(OpenFileDialog_DWG.FileName) & "\Logo.jpg".Replace("\", IO.Path.DirectorySeparatorChar)

            ' A Logo.jpg found next to the drawing replaces the logo path and preview. If no file
            ' is found, both keep their previous values.
            If File.Exists(str_chemin_logo_SCHEMA_ELEC) = True Then
                TextBox_Logo.Text = str_chemin_logo_SCHEMA_ELEC
                Try
                    Dim img_logo As Image = Image.FromFile(str_chemin_logo_SCHEMA_ELEC)
                    ' The previous image is disposed before it is replaced, which releases the
                    ' file handle that Image.FromFile keeps open. A load failure is swallowed, but
                    ' TextBox_Logo has already been set.
                    If PictureBox_logo.Image IsNot Nothing Then PictureBox_logo.Image.Dispose()
                    PictureBox_logo.Image = img_logo
                Catch

                End Try
            End If


        Else
            ' Reached only when the open dialog was cancelled, because a new file has already
            ' returned or been accepted at this point.
            Bool_modification_du_dwg = False
            Bool_lancement_ok = False

            Exit Sub
        End If

        Bool_lancement_ok = True
    End Sub

    ''' <summary>
    ''' Embeds a company logo into a newly created drawing, using the path held in Str_adresse_logo
    ''' or, if that is empty, the one stored in the settings XML.
    ''' </summary>
    Private Sub Creation_logo_Maj_form()
        'importation du logo dans le dessin
        Dim Class_Fichier_Ini_var As New Class_Fichier_Ini
        '********************************************************************************
        'VERIFIER SI UN LOGO EXISTE DANS LE DWG SCHEMA ELEC
        '********************************************************************************

        '***************
        'Lecture du path et du logo dans les XML


        If Str_adresse_logo = Nothing Then
            ' In VB, comparing a String with Nothing is also True for "", so either way an empty
            ' logo path is read from the SOCIETE / INFO-LOGO setting.
            Str_adresse_logo = Class_Fichier_Ini_var.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO")
        ElseIf Str_adresse_logo = "" Then
            Str_adresse_logo = Class_Fichier_Ini_var.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO")
        End If
        '***************

        If File.Exists(Str_adresse_logo) = True Then

            '***************
            ' importation dans le dwg le logo

            Using Class_Outils_Schema_var As New Class_Outils_Schema
                ' Runs only when the logo file exists. File.Exists returns False for a null or
                ' empty path, so a missing setting simply skips this step.
                Class_Outils_Schema_var.Mise_a_jour_Logo(db, OpenFileDialog_DWG.FileName, Str_adresse_logo)
            End Using
            '***************

        End If
    End Sub

    ''' <summary>
    ''' Returns Ignore when there are no unsaved changes, so FormClosing lets the form close without
    ''' asking.
    ''' </summary>
    Private Function Proposer_Enregistrement() As MsgBoxResult

        'Proposer d'enregistrer le fichier avant de quitter
        Dim MsgBox_var As MsgBoxResult = MsgBoxResult.Ignore
        If Bool_modification_du_dwg = True Then
            ' Style 3 is Yes/No/Cancel, so the result is Yes, No or Cancel.
            MsgBox_var = MsgBox(My.Resources.Souhaitez_vous_enregistrer_vot, 3, My.Resources.DRANERO_BrasaNix_Enregistrement)
            If MsgBox_var = MsgBoxResult.Yes Then
                Dim bool_save_DWG_ok As Boolean = Save_DWG()

                If bool_save_DWG_ok = False Then
                    ' A failed save is reported as Cancel, which makes FormClosing keep the form
                    ' open and the changes are not lost.
                    MsgBox_var = MsgBoxResult.Cancel
                End If


            Else
                If MsgBox_var = MsgBoxResult.No Then
                    ' Choosing No discards the pending changes by clearing the flag. Cancel is
                    ' returned unchanged and leaves the flag set.
                    Bool_modification_du_dwg = False
                End If

            End If
        End If
        Return MsgBox_var
    End Function


    ''' <summary>
    ''' Returns True when the database was written. It keeps Bool_modification_du_dwg consistent
    ''' with the result, clearing it on success and setting it on failure.
    ''' </summary>
    Private Function Save_DWG() As Boolean
        Dim Bool_save_DWG_ok As Boolean = True


        ' The view is switched to the Model layout before saving. Because of Option Compare Text,
        ' "model" in any letter case counts as already selected.
        If ToolStripComboBox_Liste_presentation.Text <> "Model" Then
            ToolStripComboBox_Liste_presentation.Text = "Model"
        End If


        Using Class_Teigha_Interface As New Class_DRANERO_Teigha

            ' The current view location is stored in db before the database is written, so the
            ' saved file holds it.
            Class_Teigha_Interface.Save_localisation_view(db, hDevice)

            ' Save_DB reports success through Bool_save_DWG_ok, which starts as True and is read
            ' right after the call.
            Class_Teigha_Interface.Save_DB(db, Bool_save_DWG_ok, OpenFileDialog_DWG)

            If Bool_save_DWG_ok = True Then
                Bool_modification_du_dwg = False
                If Bool_afficher_message = True Then
                    ' Style 64 shows the information icon. The message appears only when
                    ' Bool_afficher_message allows it.
                    MsgBox(My.Resources.Sauvegarde_effectuée, 64 + 0, My.Resources.DRANERO_BrasaNix_Sauvegarde)
                End If
            Else
                Bool_modification_du_dwg = True
            End If

            ' Returning from inside the Using block still disposes Class_Teigha_Interface.
            Return Bool_save_DWG_ok

        End Using

    End Function
#End Region

#Region "Fermer application"

    ''' <summary>
    ''' Setting e.Cancel keeps the form open when the user cancels or the save fails.
    ''' </summary>
    Private Sub Form_Schema_Elec_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Yes with a successful save, No and Ignore all let the close continue.
        Dim Msg_resultat As MsgBoxResult = Proposer_Enregistrement()

        If Msg_resultat = MsgBoxResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

#End Region

#Region "ZOOM et DEPLACEMENT"

    ''' <summary>
    ''' Each mouse event creates a short-lived navigation object. The pan state lives in the form
    ''' fields startSelPoint and bDolly, so it carries over between the down, move and up events.
    ''' </summary>
    Private Sub panel1_MouseMove(sender As Object, e As MouseEventArgs) Handles panel1.MouseMove
        Using Class_DRANERO_Navigatio_Plan_var As New Class_DRANERO_Navigation_Plan

            Class_DRANERO_Navigatio_Plan_var.panel1_MouseMove(hDevice, panel1, startSelPoint, bDolly, e)

        End Using

    End Sub

    Private Sub panel1_MouseDown(sender As Object, e As MouseEventArgs) Handles panel1.MouseDown
        Using Class_DRANERO_Navigatio_Plan_var As New Class_DRANERO_Navigation_Plan

            ' Records the press position and dolly mode in startSelPoint and bDolly, which the
            ' move handler then reads.
            Class_DRANERO_Navigatio_Plan_var.panel1_MouseDown(hDevice, startSelPoint, bDolly, e)

        End Using

    End Sub

    Private Sub panel1_MouseUp(sender As Object, e As MouseEventArgs) Handles panel1.MouseUp
        Using Class_DRANERO_Navigatio_Plan_var As New Class_DRANERO_Navigation_Plan

            ' The last argument is passed as Nothing from this handler.
            Class_DRANERO_Navigatio_Plan_var.panel1_MouseUp(hDevice, bDolly, e, Nothing)

        End Using

    End Sub

    Private Sub panel1_Click(sender As Object, e As EventArgs) Handles panel1.Click

        Using Class_DRANERO_Navigatio_Plan_var As New Class_DRANERO_Navigation_Plan

            Class_DRANERO_Navigatio_Plan_var.panel1_Click(Me, panel1, e)

        End Using

    End Sub


    ''' <summary>
    ''' Zoom is handled on the form's wheel event, with panel1 passed so that the helper can relate
    ''' the zoom to the drawing area.
    ''' </summary>
    Private Sub Form_Reperer_Schema_Elec_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        Using Class_DRANERO_Navigatio_Plan_var As New Class_DRANERO_Navigation_Plan

            Class_DRANERO_Navigatio_Plan_var.Form_MouseWheel(Me, hDevice, panel1, e)

        End Using

    End Sub

    ''' <summary>
    ''' The device is resized to the panel's current bounds before each
    ''' redraw, and nothing is drawn while Bool_mise_a_jour_dwg is False.
    ''' </summary>
    Private Sub Form_Reperer_Schema_Elec_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If Bool_mise_a_jour_dwg = True Then
            If hDevice Is Nothing = False Then
                Dim rect As Rectangle = panel1.Bounds
                hDevice.OnSize(rect)
                ' Bool_ne_plus_afficher_image blocks only the redraw. The device is still resized
                ' to the panel.
                If Me.Bool_ne_plus_afficher_image = False Then
                    hDevice.Update()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Pour la progress bar"

    ''' <summary>
    ''' Shows the bar, advances it by one step and forces a synchronous repaint through Refresh, so
    ''' the status text appears before the long task starts.
    ''' </summary>
    Private Sub Active_Progress_bar()
        ToolStripProgressBar_DWG.Visible = True

        'ajoute 1 case à la progress bar
        Progress_Bar_UP()
        'activation du label
        ToolStripStatusLabel_En_cours.Text = "Traitement en cours, merci de patienter"
        'refresh appli
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Advances the bar by one and wraps before it reaches Maximum. With Maximum 100 and Value 99,
    ''' 99 + 1 equals 100, so Value becomes 0 and then 1. The bar therefore never shows a full value
    ''' and never goes past Maximum.
    ''' </summary>
    Public Sub Progress_Bar_UP()
        If ToolStripProgressBar_DWG.Value + 1 = ToolStripProgressBar_DWG.Maximum Then
            ToolStripProgressBar_DWG.Value = 0
        End If

        ToolStripProgressBar_DWG.Value = ToolStripProgressBar_DWG.Value + 1
    End Sub

    Public Sub Progress_Bar_Reset()
        ToolStripProgressBar_DWG.Value = 0
    End Sub

    ''' <summary>
    ''' Hides and resets the bar, then performs the same resize-and-redraw of the drawing as the
    ''' Paint handler, clears the status text and reactivates the form.
    ''' </summary>
    Private Sub Arret_Progress_bar()
        ToolStripProgressBar_DWG.Visible = False

        'RESET progress bar
        Progress_Bar_Reset()

        'Activation de la progress bar soit on a une erreur
        If Bool_mise_a_jour_dwg = True Then
            If hDevice Is Nothing = False Then
                Dim rect As Rectangle = panel1.Bounds
                hDevice.OnSize(rect)
                If Me.Bool_ne_plus_afficher_image = False Then
                    hDevice.Update()
                End If
            End If
        End If

        'activation du label
        ToolStripStatusLabel_En_cours.Text = ""

        'Focus form microstation
        Activate()
    End Sub


#End Region

#Region "MODIFICATION DES EXEMPLES DE TEXTES"

    ''' <summary>
    ''' Builds the preview label for one marker numbering style. A letter style gives C and a number
    ''' style gives 3, each preceded by the separator text and, when the folio box is checked, by
    ''' folio 6. For example, separator "-" with letter and folio gives "Exemple :  6-C", and number
    ''' without folio gives "-3".
    ''' </summary>
    Private Sub Afficher_exemple_repere(ByRef RadioButton_lettre As RadioButton, ByRef CheckBox_folio As CheckBox, ByRef TextBox_Texte As TextBox, ByRef Label_exemple As Label, ByRef RadioButton_numero As RadioButton)

        If RadioButton_lettre.Checked = True Then
            If CheckBox_folio.Checked = True Then
                Label_exemple.Text = "Exemple :  " & "6" & TextBox_Texte.Text & "C"
            Else
                Label_exemple.Text = "Exemple : " & TextBox_Texte.Text & "C"
            End If
        ElseIf RadioButton_numero.Checked = True Then
            If CheckBox_folio.Checked = True Then
                Label_exemple.Text = "Exemple : " & "6" & TextBox_Texte.Text & "3"
            Else
                Label_exemple.Text = "Exemple : " & TextBox_Texte.Text & "3"
            End If
        Else
            ' If neither radio button is checked, a placeholder is shown instead of an example.
            Label_exemple.Text = "Exemple : ......."
        End If
    End Sub

    '********************************
    'PARAMETRE DE PROTECTION
    Private Sub TextBox_Texte_Prot_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Texte_Prot.TextChanged
        ' Each of the four setting groups sends its text box, both radio buttons and its folio
        ' check box to the same preview helper, so any change in a group refreshes that group's
        ' label.
        Afficher_exemple_repere(RadioButton_lettre_Prot, CheckBox_folio_protection, TextBox_Texte_Prot, Label_exemple_Prot, RadioButton_numero_Prot)
    End Sub

    Private Sub RadioButton_lettre_Prot_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_lettre_Prot.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_Prot, CheckBox_folio_protection, TextBox_Texte_Prot, Label_exemple_Prot, RadioButton_numero_Prot)
    End Sub

    Private Sub RadioButton_numero_Prot_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_numero_Prot.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_Prot, CheckBox_folio_protection, TextBox_Texte_Prot, Label_exemple_Prot, RadioButton_numero_Prot)
    End Sub


    Private Sub CheckBox_folio_protection_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_folio_protection.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_Prot, CheckBox_folio_protection, TextBox_Texte_Prot, Label_exemple_Prot, RadioButton_numero_Prot)
    End Sub


    ' FIN PARAMETRE DE PROTECTION


    '********************************
    'PARAMETRE DE TELERUPTEUR
    Private Sub CheckBox_Folio_Telerupt_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Folio_Telerupt.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_tel, CheckBox_Folio_Telerupt, TextBox_texte_tel, Label_exemple_tel, RadioButton_numero_tel)
    End Sub

    Private Sub TextBox_texte_tel_TextChanged(sender As Object, e As EventArgs) Handles TextBox_texte_tel.TextChanged
        Afficher_exemple_repere(RadioButton_lettre_tel, CheckBox_Folio_Telerupt, TextBox_texte_tel, Label_exemple_tel, RadioButton_numero_tel)
    End Sub

    Private Sub RadioButton_lettre_tel_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_lettre_tel.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_tel, CheckBox_Folio_Telerupt, TextBox_texte_tel, Label_exemple_tel, RadioButton_numero_tel)
    End Sub

    Private Sub RadioButton_numero_tel_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_numero_tel.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_tel, CheckBox_Folio_Telerupt, TextBox_texte_tel, Label_exemple_tel, RadioButton_numero_tel)
    End Sub


    ' FIN PARAMETRE DE TELERUPTEUR

    '********************************
    'PARAMETRE DE CONTACTEURS PRINCIPAUX / COMMANDE MOTEUR/LUMIERE
    Private Sub TextBox_texte_contacteur_TextChanged(sender As Object, e As EventArgs) Handles TextBox_texte_contacteur.TextChanged
        Afficher_exemple_repere(RadioButton_lettre_contacteur, CheckBox_Folio_Contacteur, TextBox_texte_contacteur, Label_exemple_contacteur, RadioButton_numero_contacteur)
    End Sub

    Private Sub RadioButton_lettre_contacteur_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_lettre_contacteur.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_contacteur, CheckBox_Folio_Contacteur, TextBox_texte_contacteur, Label_exemple_contacteur, RadioButton_numero_contacteur)
    End Sub

    Private Sub CheckBox_Folio_Contacteur_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Folio_Contacteur.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_contacteur, CheckBox_Folio_Contacteur, TextBox_texte_contacteur, Label_exemple_contacteur, RadioButton_numero_contacteur)
    End Sub

    Private Sub RadioButton_numero_contacteur_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_numero_contacteur.CheckedChanged
        Afficher_exemple_repere(RadioButton_lettre_contacteur, CheckBox_Folio_Contacteur, TextBox_texte_contacteur, Label_exemple_contacteur, RadioButton_numero_contacteur)
    End Sub

    ' FIN PARAMETRE DE CONTACTEURS PRINCIPAUX / COMMANDE MOTEUR/LUMIERE


    '********************************
    'PARAMETRE DE MX
    Private Sub CheckBox_Folio_MX_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Folio_MX.CheckedChanged
        Afficher_exemple_repere(RadioButton_Lettre_MX, CheckBox_Folio_MX, TextBox_Texte_MX, Label_exemple_MX, RadioButton_Numero_MX)
    End Sub

    Private Sub TextBox_Texte_MX_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Texte_MX.TextChanged
        Afficher_exemple_repere(RadioButton_Lettre_MX, CheckBox_Folio_MX, TextBox_Texte_MX, Label_exemple_MX, RadioButton_Numero_MX)
    End Sub

    Private Sub RadioButton_Lettre_MX_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Lettre_MX.CheckedChanged
        Afficher_exemple_repere(RadioButton_Lettre_MX, CheckBox_Folio_MX, TextBox_Texte_MX, Label_exemple_MX, RadioButton_Numero_MX)
    End Sub

    Private Sub RadioButton_Numero_MX_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Numero_MX.CheckedChanged
        Afficher_exemple_repere(RadioButton_Lettre_MX, CheckBox_Folio_MX, TextBox_Texte_MX, Label_exemple_MX, RadioButton_Numero_MX)
    End Sub
    ' FIN PARAMETRE DE MX


#End Region

#Region "MODIFIER INFORMATIONS SOCIETE ET INDICE REV"

    ''' <summary>
    ''' Writes the job and plan text boxes back into db. It is the write counterpart of the
    ''' Importations_informations_affaire read done at launch.
    ''' </summary>
    Public Sub Maj_info_affaire()


        Using Class_outils_schema_var As New Class_Outils_Schema
            Class_outils_schema_var.Mise_a_jour_informations_affaire(db, TextBox_numero_affaire.Text, TextBox_nom_client.Text, TextBox_service_client.Text, TextBox_titre_affaire.Text, TextBox_ss_titre_affaire.Text, TextBox_titre_plan.Text, TextBox_ss_titre_plan.Text, TextBox_numero_plan.Text)
        End Using

    End Sub

    Private Sub Button_Valider_Info_Affaire_Click(sender As Object, e As EventArgs) Handles Button_Valider_Info_Affaire.Click
        ' Does nothing unless a drawing is open. After the write, the drawing is marked as
        ' modified so that closing the form offers to save.
        If bool_open_dwg = True Then
            Maj_info_affaire()
            MsgBox(My.Resources.Traitement_terminé, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "DRANERO-BRASANIX")
            Bool_modification_du_dwg = True
        End If

    End Sub

#End Region


End Class
