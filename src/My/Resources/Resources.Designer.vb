Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DordeZa.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property _ligne_s_Pour_informations_le_() As String
            Get
                Return ResourceManager.GetString("_ligne_s_Pour_informations_le_", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Adresse_mail_obligatoire_ferme() As String
            Get
                Return ResourceManager.GetString("Adresse_mail_obligatoire_ferme", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Aucun_doublon_trouvé() As String
            Get
                Return ResourceManager.GetString("Aucun_doublon_trouvé", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Aucun_logo_trouvé_dans_votre_p() As String
            Get
                Return ResourceManager.GetString("Aucun_logo_trouvé_dans_votre_p", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Aucune_présentations_trouvées_() As String
            Get
                Return ResourceManager.GetString("Aucune_présentations_trouvées_", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AUTO_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AUTO_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property background_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("background_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property check() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("check", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property check1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("check1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Confirmer_l_insertion_d_une_pr() As String
            Get
                Return ResourceManager.GetString("Confirmer_l_insertion_d_une_pr", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Confirmer_la_supprésion_du_fol() As String
            Get
                Return ResourceManager.GetString("Confirmer_la_supprésion_du_fol", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Connexion_en_cours() As String
            Get
                Return ResourceManager.GetString("Connexion_en_cours", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Créations_éffectuées() As String
            Get
                Return ResourceManager.GetString("Créations_éffectuées", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Déja_présent_dans_votre_schéma() As String
            Get
                Return ResourceManager.GetString("Déja_présent_dans_votre_schéma", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Demande_envoyée_Votre_demande_() As String
            Get
                Return ResourceManager.GetString("Demande_envoyée_Votre_demande_", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Descriptions_des_blocs_importé() As String
            Get
                Return ResourceManager.GetString("Descriptions_des_blocs_importé", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Donner_votre_avis_sur_le_logic() As String
            Get
                Return ResourceManager.GetString("Donner_votre_avis_sur_le_logic", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Doublons_trouvés_ils_sont_indi() As String
            Get
                Return ResourceManager.GetString("Doublons_trouvés_ils_sont_indi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property En_cours_de_développement() As String
            Get
                Return ResourceManager.GetString("En_cours_de_développement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Enregistrement_réussi() As String
            Get
                Return ResourceManager.GetString("Enregistrement_réussi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Erreur() As String
            Get
                Return ResourceManager.GetString("Erreur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Erreur_lors_de_la_création_du_() As String
            Get
                Return ResourceManager.GetString("Erreur_lors_de_la_création_du_", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Erreur_lors_de_la_création_du_0() As String
            Get
                Return ResourceManager.GetString("Erreur_lors_de_la_création_du_0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Erreur_ouverture_Logiciel_merc() As String
            Get
                Return ResourceManager.GetString("Erreur_ouverture_Logiciel_merc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Erreur_restauration_Merci_de_f() As String
            Get
                Return ResourceManager.GetString("Erreur_restauration_Merci_de_f", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Erreur_restauration_Merci_de_f0() As String
            Get
                Return ResourceManager.GetString("Erreur_restauration_Merci_de_f0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Etes_vous_sur_de_vouloir_ferme() As String
            Get
                Return ResourceManager.GetString("Etes_vous_sur_de_vouloir_ferme", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Etes_vous_sur_de_vouloir_resta() As String
            Get
                Return ResourceManager.GetString("Etes_vous_sur_de_vouloir_resta", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Etes_vous_sur_de_vouloir_resta0() As String
            Get
                Return ResourceManager.GetString("Etes_vous_sur_de_vouloir_resta0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Etes_vous_sur_de_vouloir_suppr() As String
            Get
                Return ResourceManager.GetString("Etes_vous_sur_de_vouloir_suppr", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Etes_vous_sûr_de_vouloir_suppr() As String
            Get
                Return ResourceManager.GetString("Etes_vous_sûr_de_vouloir_suppr", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Etes_vous_sur_de_vouloir_suppr0() As String
            Get
                Return ResourceManager.GetString("Etes_vous_sur_de_vouloir_suppr0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Etes_vous_sûr_de_vouloir_suppr0() As String
            Get
                Return ResourceManager.GetString("Etes_vous_sûr_de_vouloir_suppr0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Fichier_en_cours_d_utilisation() As String
            Get
                Return ResourceManager.GetString("Fichier_en_cours_d_utilisation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Fichier_en_cours_d_utilisation0() As String
            Get
                Return ResourceManager.GetString("Fichier_en_cours_d_utilisation0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Fichier_PDF_pdf_pdf() As String
            Get
                Return ResourceManager.GetString("Fichier_PDF_pdf_pdf", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Fichiers_DWG_dwg_dwg() As String
            Get
                Return ResourceManager.GetString("Fichiers_DWG_dwg_dwg", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icone_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icone_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Importation_éffectué() As String
            Get
                Return ResourceManager.GetString("Importation_éffectué", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Importations_éffectuées() As String
            Get
                Return ResourceManager.GetString("Importations_éffectuées", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Impossible() As String
            Get
                Return ResourceManager.GetString("Impossible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Impossible_d_enregistrer_le_fi() As String
            Get
                Return ResourceManager.GetString("Impossible_d_enregistrer_le_fi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Impossible_d_importer_tous_les() As String
            Get
                Return ResourceManager.GetString("Impossible_d_importer_tous_les", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Impossible_de_copier_ce_type_d() As String
            Get
                Return ResourceManager.GetString("Impossible_de_copier_ce_type_d", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Impossible_de_modifier_la_list() As String
            Get
                Return ResourceManager.GetString("Impossible_de_modifier_la_list", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Impossible_de_se_connecter_au_() As String
            Get
                Return ResourceManager.GetString("Impossible_de_se_connecter_au_", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JDB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JDB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JDB1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JDB1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property manuel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("manuel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Merci_de_renseigner_la_colonne() As String
            Get
                Return ResourceManager.GetString("Merci_de_renseigner_la_colonne", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Merci_de_renseigner_votre_adre() As String
            Get
                Return ResourceManager.GetString("Merci_de_renseigner_votre_adre", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Merci_de_sélectionner_un_fichi() As String
            Get
                Return ResourceManager.GetString("Merci_de_sélectionner_un_fichi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Merci_de_sélectionner_une_prés() As String
            Get
                Return ResourceManager.GetString("Merci_de_sélectionner_une_prés", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Modification_prise_en_charge_à() As String
            Get
                Return ResourceManager.GetString("Modification_prise_en_charge_à", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Modifier_les_jeux_de_barres() As String
            Get
                Return ResourceManager.GetString("Modifier_les_jeux_de_barres", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Mon_nouveau_schema_excel_xls() As String
            Get
                Return ResourceManager.GetString("Mon_nouveau_schema_excel_xls", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Parametres1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Parametres1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Avis() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Avis", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Avis_Questions() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Avis_Questions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BRASANIX_Connexion_erreur() As String
            Get
                Return ResourceManager.GetString("DRANERO_BRASANIX_Connexion_erreur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Email() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Email", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Enregistrement() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Enregistrement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Erreur() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Erreur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Lecture_seul() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Lecture_seul", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Mise_à_jour() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Mise_à_jour", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Sauvegarde() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Sauvegarde", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DRANERO_BrasaNix_Schéma_Electrique() As String
            Get
                Return ResourceManager.GetString("DRANERO_BrasaNix_Schéma_Electrique", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DRANERO_Repere_cable_T8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DRANERO_Repere_cable_T8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Restauration_réussie() As String
            Get
                Return ResourceManager.GetString("Restauration_réussie", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Restaurer_Fichier_DWG_Modèle() As String
            Get
                Return ResourceManager.GetString("Restaurer_Fichier_DWG_Modèle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Restaurer_Fichier_Excel_Modèle() As String
            Get
                Return ResourceManager.GetString("Restaurer_Fichier_Excel_Modèle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Sauvegarde_effectuée() As String
            Get
                Return ResourceManager.GetString("Sauvegarde_effectuée", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SCH_AMONT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCH_AMONT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SCH_COMPTEUR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCH_COMPTEUR", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SCH_FOLIOS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCH_FOLIOS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SCH_JDB_GENERAL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCH_JDB_GENERAL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SCH_SOUS_COMPTEUR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCH_SOUS_COMPTEUR", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SCH_SOUS_GENERAL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCH_SOUS_GENERAL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Souhaitez_vous_enregistrer_vot() As String
            Get
                Return ResourceManager.GetString("Souhaitez_vous_enregistrer_vot", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Souhaitez_vous_intégrer_un_tit() As String
            Get
                Return ResourceManager.GetString("Souhaitez_vous_intégrer_un_tit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Souhaitez_vous_intégrer_un_tit0() As String
            Get
                Return ResourceManager.GetString("Souhaitez_vous_intégrer_un_tit0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Souhaitez_vous_ouvrir_le_fichi() As String
            Get
                Return ResourceManager.GetString("Souhaitez_vous_ouvrir_le_fichi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Souhaitez_vous_ouvrir_le_fichi0() As String
            Get
                Return ResourceManager.GetString("Souhaitez_vous_ouvrir_le_fichi0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Souhaitez_vous_ouvrir_le_fichi1() As String
            Get
                Return ResourceManager.GetString("Souhaitez_vous_ouvrir_le_fichi1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Suppresion_ligne() As String
            Get
                Return ResourceManager.GetString("Suppresion_ligne", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Traitement() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Traitement", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Traitement_terminé() As String
            Get
                Return ResourceManager.GetString("Traitement_terminé", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Traitement_terminé_Image_crée_() As String
            Get
                Return ResourceManager.GetString("Traitement_terminé_Image_crée_", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Traitement2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Traitement2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Une_nouvelle_version_est_dispo() As String
            Get
                Return ResourceManager.GetString("Une_nouvelle_version_est_dispo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Vérification_Licence() As String
            Get
                Return ResourceManager.GetString("Vérification_Licence", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Vérification_mise_à_jour() As String
            Get
                Return ResourceManager.GetString("Vérification_mise_à_jour", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Veuillez_sélectionner_une_seul() As String
            Get
                Return ResourceManager.GetString("Veuillez_sélectionner_une_seul", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Video() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Video", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Votre_logiciel_a_été_bloqué_pa() As String
            Get
                Return ResourceManager.GetString("Votre_logiciel_a_été_bloqué_pa", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
