' Startup code for the electrical schema form, plus helpers that copy an Excel sheet into the
' form's fields and grids and recolor a drawing block. On Load, LOAD_LOGICIEL activates the Teigha
' services and asks for a login. It then checks that the model DWG exists and initializes the form
' from the INI file. Next it either opens the light DWG directly or lets the user choose between
' automatic design and the Excel workflow. Option Compare Text makes every string "=" in this file
' case-insensitive, including the type-name and handle comparisons in Compteur_modifie_couleur.
Option Compare Text

Imports System.Runtime.InteropServices.Marshal
Imports Teigha.DatabaseServices 'objet qui regroupe toute la base de données du dessin comme les calques les styles de cotations
Imports Teigha.Runtime
Imports Teigha.Colors
Imports System.Math
Imports System.Collections
Imports System.Object
Imports System.Collections.Generic 'Pour utiliser collection
Imports System.IO
Imports System.Xml.Serialization
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports System.Drawing
Imports System.ComponentModel
Imports System.Security.Principal

Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Both counters are ByRef and each ends 9 higher, so the caller can chain calls. For example,
    ''' i=10 and x=0 copies sheet rows 10 to 18 into grid rows 0 to 8 and returns with i=19 and x=9.
    ''' </summary>
    Private Sub Insertion_Départs(ByRef My_class_excel As Class_DRANERO_Excel, ByRef i As Integer, ByRef x As Integer)
        'Utiliser lorsque l'utilisateur appuie sur le bouton envoyer 
        On Error Resume Next
        Dim ii As Integer

        ' The loop runs exactly nine times (0 to 8), whatever the sheet holds; empty rows are
        ' copied as empty values.
        For ii = 0 To 8 Step 1
            ' The sheet has a fixed layout with 21 columns per row. Column 1 is the protection and
            ' column 21 is the terminal block name; the grid columns are addressed by name below,
            ' so their order there differs from the sheet's.
            Dim Protection As String = My_class_excel.oSheet.Cells(i, 1).Value
            Dim Type_Protection As String = My_class_excel.oSheet.Cells(i, 2).Value
            Dim Intensite As String = My_class_excel.oSheet.Cells(i, 3).Value
            Dim Differentiel As String = My_class_excel.oSheet.Cells(i, 4).Value
            Dim Type_Départ As String = My_class_excel.oSheet.Cells(i, 5).Value
            Dim Amont_RAC As String = My_class_excel.oSheet.Cells(i, 6).Value
            Dim Nom_Départ As String = My_class_excel.oSheet.Cells(i, 7).Value
            Dim Descr As String = My_class_excel.oSheet.Cells(i, 8).Value
            Dim Cable As String = My_class_excel.oSheet.Cells(i, 9).Value
            Dim TypeCable As String = My_class_excel.oSheet.Cells(i, 10).Value
            Dim Puissance As String = My_class_excel.oSheet.Cells(i, 11).Value
            Dim Longueur As String = My_class_excel.oSheet.Cells(i, 12).Value
            Dim Commentaire As String = My_class_excel.oSheet.Cells(i, 13).Value
            Dim Après_protection As String = My_class_excel.oSheet.Cells(i, 14).Value
            Dim accessoire_protection As String = My_class_excel.oSheet.Cells(i, 15).Value
            Dim Raccordement As String = My_class_excel.oSheet.Cells(i, 16).Value
            Dim repere_appareil As String = My_class_excel.oSheet.Cells(i, 17).Value
            Dim repere_après_protection As String = My_class_excel.oSheet.Cells(i, 18).Value
            Dim repere_accessoire_protection As String = My_class_excel.oSheet.Cells(i, 19).Value
            Dim repere_raccordement As String = My_class_excel.oSheet.Cells(i, 20).Value
            Dim Nom_Bornier As String = My_class_excel.oSheet.Cells(i, 21).Value


            ' Grid row x must already exist; the rows are filled here but never added.
            DataGridView_Départs.Item("NOM_DEPART", x).Value = Nom_Départ
            DataGridView_Départs.Item("DESCRIPTION", x).Value = Descr
            DataGridView_Départs.Item("TYPE_CABLE", x).Value = TypeCable
            DataGridView_Départs.Item("CABLE", x).Value = Cable
            DataGridView_Départs.Item("PUISSANCE", x).Value = Puissance
            DataGridView_Départs.Item("LONGUEUR", x).Value = Longueur
            DataGridView_Départs.Item("COMMENTAIRE", x).Value = Commentaire
            DataGridView_Départs.Item("TYPE_PROTECTION", x).Value = Type_Protection
            DataGridView_Départs.Item("PROTECTION", x).Value = Protection
            DataGridView_Départs.Item("REPERE", x).Value = repere_appareil
            DataGridView_Départs.Item("INTENSITE", x).Value = Intensite
            DataGridView_Départs.Item("DIFFERENTIEL", x).Value = Differentiel
            DataGridView_Départs.Item("TYPE", x).Value = Type_Départ
            DataGridView_Départs.Item("AMONT_RAC", x).Value = Amont_RAC
            DataGridView_Départs.Item("APRES_PROT", x).Value = Après_protection
            DataGridView_Départs.Item("REPERE_APRES_PROT", x).Value = repere_après_protection
            DataGridView_Départs.Item("ACCESSOIRE_PROTECTION", x).Value = accessoire_protection
            DataGridView_Départs.Item("REPERE_ACCESSOIRE_PROTECTION", x).Value = repere_accessoire_protection
            DataGridView_Départs.Item("RACCORDEMENT", x).Value = Raccordement
            DataGridView_Départs.Item("REPERE_RACCORDEMENT", x).Value = repere_raccordement
            DataGridView_Départs.Item("Column_Nom_bornier", x).Value = Nom_Bornier
            ' Both indexes advance together, keeping sheet row i and grid row x in step.
            x = x + 1
            i = i + 1
        Next

    End Sub

    ''' <summary>
    ''' Reads fixed cell addresses: company details in column 8, rows 18 to 21; job details in
    ''' column 3, rows 28 to 32; plan details in column 8, rows 28 to 30; revision details in column
    ''' 13, rows 28 to 32; then row 38 and row 40. Moving any of these in the sheet template breaks
    ''' the mapping.
    ''' </summary>
    Private Sub Insertion_Informatins_affaire(ByRef My_class_excel As Class_DRANERO_Excel)
        ' If a cell or control assignment fails, that field is skipped and the rest are still
        ' filled.
        On Error Resume Next
        Dim Text_nom_Societe As String = My_class_excel.oSheet.Cells(18, 8).Value
        Dim Text_Adresse As String = My_class_excel.oSheet.Cells(19, 8).Value
        Dim Text_Code_postal_et_ville As String = My_class_excel.oSheet.Cells(20, 8).Value
        Dim Text_Contact As String = My_class_excel.oSheet.Cells(21, 8).Value

        Dim Text_numero_affaire As String = My_class_excel.oSheet.Cells(28, 3).Value
        Dim Text_nom_client As String = My_class_excel.oSheet.Cells(29, 3).Value
        Dim Text_service_client As String = My_class_excel.oSheet.Cells(30, 3).Value
        Dim Text_titre_affaire As String = My_class_excel.oSheet.Cells(31, 3).Value
        Dim Text_ss_titre_affaire As String = My_class_excel.oSheet.Cells(32, 3).Value

        Dim Text_titre_plan As String = My_class_excel.oSheet.Cells(28, 8).Value
        Dim Text_ss_titre_plan As String = My_class_excel.oSheet.Cells(29, 8).Value
        Dim Text_numero_plan As String = My_class_excel.oSheet.Cells(30, 8).Value

        Dim Text_Date_Indice As String = My_class_excel.oSheet.Cells(28, 13).Value
        Dim Text_Description_Indice As String = My_class_excel.oSheet.Cells(29, 13).Value
        Dim Text_Dessiné_Indice As String = My_class_excel.oSheet.Cells(30, 13).Value
        Dim Text_Verifié_Indice As String = My_class_excel.oSheet.Cells(31, 13).Value
        Dim Text_Approuvé_Indice As String = My_class_excel.oSheet.Cells(32, 13).Value

        Dim Text_Régime_de_neutre As String = My_class_excel.oSheet.Cells(38, 3).Value
        Dim Text_IK1 As String = My_class_excel.oSheet.Cells(38, 8).Value
        Dim Text_IK2 As String = My_class_excel.oSheet.Cells(38, 13).Value

        Dim Text_description_1 As String = My_class_excel.oSheet.Cells(40, 3).Value

        TextBox_nom_societe.Text = Text_nom_Societe
        TextBox_Adresse.Text = Text_Adresse
        TextBox_Code_postal_et_ville.Text = Text_Code_postal_et_ville
        TextBox_Contact.Text = Text_Contact

        TextBox_numero_affaire.Text = Text_numero_affaire
        TextBox_nom_client.Text = Text_nom_client
        TextBox_service_client.Text = Text_service_client
        TextBox_titre_affaire.Text = Text_titre_affaire
        TextBox_ss_titre_affaire.Text = Text_ss_titre_affaire

        TextBox_titre_plan.Text = Text_titre_plan
        TextBox_ss_titre_plan.Text = Text_ss_titre_plan
        TextBox_numero_plan.Text = Text_numero_plan

        ' Only the first revision row (index 0) is filled, so that row must already exist in
        ' DataGridView_Indice.
        DataGridView_Indice.Item("Column_Date", 0).Value = Text_Date_Indice
        DataGridView_Indice.Item("Column_Description", 0).Value = Text_Description_Indice
        DataGridView_Indice.Item("Column_Dessiné", 0).Value = Text_Dessiné_Indice
        DataGridView_Indice.Item("Column_Verifié", 0).Value = Text_Verifié_Indice
        DataGridView_Indice.Item("Column_Approuvé", 0).Value = Text_Approuvé_Indice

        TextBox_Régime_de_neutre.Text = Text_Régime_de_neutre

        TextBox_IK1.Text = Text_IK1
        TextBox_IK2.Text = Text_IK2

        TextBox_description_1.Text = Text_description_1


    End Sub

    ''' <summary>
    ''' Runs after MAJ_Indice_Revision in LOAD_LOGICIEL. Any failure here is skipped silently, so a
    ''' missing INI key simply leaves the field empty.
    ''' </summary>
    Private Sub Intialiser_logiciel()
        On Error Resume Next
        Dim MY_INI As New Class_Fichier_Ini
        TextBox_Email.Text = MY_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "ACCOUNT-EMAIL")
        Dim My_class_validation As New Class_Validation
        Dim NUM_LOG_STR As String = My_class_validation.Function_Str_Numero_Logiciel
        ' The key is the current Windows user's security identifier with dashes and spaces
        ' removed, so "S-1-5-21-…" becomes "S1521…". The box is then disabled so the user cannot
        ' edit it.
        TextBox_Key.Text = WindowsIdentity.GetCurrent().User.Value.Replace(" ", "").Replace("-", "")
        TextBox_Key.Enabled = False

        My_Form_Conception_AUTO.Initialiser()
        ' The logo path comes from the same INI section as the email and is kept in a form-level
        ' field for later use.
        Str_adresse_logo = MY_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO")
    End Sub

    ''' <summary>
    ''' Walks every entity in model space and gives the block reference whose handle text equals
    ''' Str_Handle the ACI color Int_comobobox_index_couleur. Changes take effect only through the
    ''' Commit at the end of the transaction.
    ''' </summary>
    Public Sub Compteur_modifie_couleur(db As Database, Str_Handle As String, Int_comobobox_index_couleur As Integer)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)

            Try
                Using btr As BlockTableRecord = CType(tr.GetObject(bt.Item(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    For Each id As ObjectId In btr
                        Try

                            ' Each object is opened for write, and the inner Try skips any object
                            ' that cannot be opened, so one failure does not stop the scan.
                            Using perimetre_mesureObject As DBObject = tr.GetObject(id, OpenMode.ForWrite, False, True)

                                Dim My_texte_object_Type As String = ""
                                Try
                                    ' Matching is on the exact runtime type name, so only objects
                                    ' whose class is named BlockReference are recolored.
                                    My_texte_object_Type = perimetre_mesureObject.GetType.Name
                                Catch
                                End Try
                                If My_texte_object_Type = "BlockReference" Then
                                    Using br As BlockReference = DirectCast(perimetre_mesureObject, BlockReference)
                                        ' Handle.ToString gives the hex handle; because of Option
                                        ' Compare Text, "1A3" and "1a3" match. Every reference
                                        ' with that handle is recolored, and none is changed if no
                                        ' handle matches.
                                        If br.Handle.ToString = Str_Handle Then
                                            br.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, Int_comobobox_index_couleur)
                                        End If
                                    End Using
                                End If
                            End Using
                        Catch
                        End Try
                    Next
                End Using
            Finally
                ' The block table is released in Finally, even when opening model space throws,
                ' before the transaction commits.
                If bt IsNot Nothing Then
                    bt.Dispose()
                End If
            End Try
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Order matters: Teigha activation and Services first, then login, then the model DWG check,
    ''' then revision and form initialization, and only then the DWG launch. Me.Close calls inside
    ''' run during form Load.
    ''' </summary>
    Public Sub LOAD_LOGICIEL()
        Try
            Teigha.Runtime.Services.odActivate("YOUR_ODA_USER_INFO", "YOUR_ODA_USER_SIGNATURE")
            services = New Teigha.Runtime.Services
            Dim Form_Login As New Form_Connexion
            ' Cancelling or closing the login dialog ends the application before any file is
            ' touched.
            If Form_Login.ShowDialog() <> DialogResult.OK Then
                Me.Close()
                Exit Sub
            End If
            ' The USB timer is started only when bool_KEY_USB is set.
            If bool_KEY_USB Then Timer_USB.Start()

            Dim MY_CLASS_LOGICIEL As New Class_Logiciel_DRANERO_Brasanix


            ' If the model DWG is missing, Unifilaire_ou_multifilaire is called and the path is
            ' checked again. The message and shutdown happen only if the file still does not
            ' exist.
            If System.IO.File.Exists(MY_CLASS_LOGICIEL.Path_Schema_Elec_Modele_Dwg) = False Then Unifilaire_ou_multifilaire()
            If System.IO.File.Exists(MY_CLASS_LOGICIEL.Path_Schema_Elec_Modele_Dwg) = False Then
                MsgBox("Merci de définir un schéma électrique MODEL dans le dossier " + MY_CLASS_LOGICIEL.Path_Schema_Elec_Modele_Dwg + " Fermeture du logiciel", MsgBoxStyle.OkOnly)
                Me.Close()
                Exit Sub

            End If

            MAJ_Indice_Revision()
            Intialiser_logiciel()
            Dim Form_choix As New Form_Choix_nouveau
            Dim MY_FICHIER_INI As New Class_Fichier_Ini
            Dim PATH_FILE_DWG_LIGHT As String = ""
            PATH_FILE_DWG_LIGHT = MY_FICHIER_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "MON-MODEL-LIGHT")
            ' The light DWG path comes from the INI file; if that file does not exist, the default
            ' save path is used instead.
            If System.IO.File.Exists(PATH_FILE_DWG_LIGHT) = False Then PATH_FILE_DWG_LIGHT = MY_CLASS_LOGICIEL.Path_Schema_Elec_SAVE_DRANERO_DWG_EXCEL

            My_Form_JALRINIA.Label_mon_fichier_DWG.Text = PATH_FILE_DWG_LIGHT
            My_Form_JALRINIA.Label_mon_fichier_DWG.Tag = PATH_FILE_DWG_LIGHT

            ' When the light-version marker file exists, the choice dialog is skipped and the
            ' light DWG is opened directly.
            If System.IO.File.Exists(MY_CLASS_LOGICIEL.Path_Fichier_version_LIGHT) Then
                My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True
                Bool_New_fichier_dwg = False
                Dim fonction_lancement As Boolean = False
                ' fonction_lancement starts as False and is read after the call, so it is True
                ' only if Lancement_application sets it. The same path is passed as both file
                ' arguments.
                Lancement_application(fonction_lancement, PATH_FILE_DWG_LIGHT, PATH_FILE_DWG_LIGHT)
                If fonction_lancement = True Then
                    bool_open_dwg = True
                    Arret_Progress_bar()
                    Me.Hide()
                    My_Form_JALRINIA.Label_texte_creation_model.Visible = False
                    My_Form_JALRINIA.Button_ouvrir_excel.Visible = False
                    ' The JALRINIA form is shown modally while this form is hidden; when it
                    ' returns, the modification flag is reset and this form closes.
                    My_Form_JALRINIA.ShowDialog()
                    Bool_modification_du_dwg = False
                    Me.Close()
                Else
                    bool_open_dwg = False
                    Arret_Progress_bar()
                    MsgBox("Erreur lancement logiciel contacter DRANERO BRASANIX", MsgBoxStyle.OkOnly)
                End If
            Else
                ' Any dialog result other than 0 (DialogResult.None) continues. Bool_Auto and
                ' Bool_Excel are tested separately, so if both are set, both branches run one
                ' after the other.
                If Form_choix.ShowDialog <> 0 Then
                        If Form_choix.Bool_Auto Then

                        ' Automatic design starts from the model DWG with an empty second path,
                        ' and Bool_New_fichier_dwg is True so later code treats the drawing as
                        ' new.
                        Bool_New_fichier_dwg = True
                            Dim fonction_lancement As Boolean = False
                            Lancement_application(fonction_lancement, MY_CLASS_LOGICIEL.Path_Schema_Elec_Modele_Dwg, "")
                            If fonction_lancement = True Then
                                bool_open_dwg = True
                                Arret_Progress_bar()
                                ' Conception_auto runs only after a successful launch; on failure,
                                ' the progress bar is stopped without a message.
                                Conception_auto()
                            Else
                                bool_open_dwg = False
                                Arret_Progress_bar()
                            End If
                        End If

                        If Form_choix.Bool_Excel Then
                        ' The Excel workflow reopens the existing light DWG rather than the model,
                        ' so Bool_New_fichier_dwg is False.
                        Bool_New_fichier_dwg = False
                        Dim fonction_lancement As Boolean = False
                            Lancement_application(fonction_lancement, PATH_FILE_DWG_LIGHT, PATH_FILE_DWG_LIGHT)
                            If fonction_lancement = True Then
                                bool_open_dwg = True
                                Arret_Progress_bar()
                                ' The main form is hidden while the modal JALRINIA form is open,
                                ' then closed when it returns.
                                Me.Hide()
                                My_Form_JALRINIA.ShowDialog()
                                Bool_modification_du_dwg = False 'Car dans le form JALRINIA ont peut modifier le dwg donc on a besoin de savoir si ont a clique sur le bouton fermer le logiciel oui ou non (car si on a modifiler le dwg il faut le sauvegarder)
                                Me.Close()
                            Else
                                bool_open_dwg = False
                                Arret_Progress_bar()
                                MsgBox("Erreur lancement logiciel contacter DRANERO BRASANIX", MsgBoxStyle.OkOnly)
                            End If
                        End If
                End If
            End If

        Catch Ex As Teigha.Runtime.Exception
            ' Only Teigha exceptions are caught here; any other exception escapes to the Load
            ' handler.
            MsgBox(My.Resources.Erreur_ouverture_Logiciel_merc + vbCrLf + Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "DRANERO-BRASANIX")
        End Try
    End Sub

    ''' <summary>
    ''' Startup runs from the form's Load event, so the login dialog and the DWG launch happen
    ''' before the form is first shown.
    ''' </summary>
    Private Sub Form_Reperer_Schema_Elec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LOAD_LOGICIEL()
    End Sub

End Class
