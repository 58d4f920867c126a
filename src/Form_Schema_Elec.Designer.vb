Partial Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Schema_Elec))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SaveFileDialog_DWG = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ContextMenuStrip_nomenclature = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AfficherBlocToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList_Applications = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.StatusStrip_Présentations = New System.Windows.Forms.StatusStrip()
        Me.ToolStripComboBox_Liste_presentation = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripProgressBar_DWG = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel_En_cours = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_opendwg = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl_Schema = New System.Windows.Forms.TabControl()
        Me.TabPage_Les_Folios = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TreeView_Folio = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip_treeview = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RenomerLeFolioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_Ajout_Folio = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_Inserer_dwg = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTextBox_Nbre_folio = New System.Windows.Forms.ToolStripTextBox()
        Me.Nouveau_FOLIO_ToolStripButton_Ajouter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.InsérerUnFolioCarnetDeCâbleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsérerUnFolioSommaire0À50ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsérerUnFolioSommaire50À100ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsérerUnBornierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_supprimer_folio = New System.Windows.Forms.ToolStripButton()
        Me.TabPage_Cartouche = New System.Windows.Forms.TabPage()
        Me.Button_parcourir_logo = New System.Windows.Forms.Button()
        Me.PictureBox_logo = New System.Windows.Forms.PictureBox()
        Me.TextBox_Logo = New System.Windows.Forms.TextBox()
        Me.Label26ffd = New System.Windows.Forms.Label()
        Me.Button_Maj_Info_Societe = New System.Windows.Forms.Button()
        Me.TextBox_nom_societe = New System.Windows.Forms.TextBox()
        Me.TextBox_Adresse = New System.Windows.Forms.TextBox()
        Me.TextBox_Code_postal_et_ville = New System.Windows.Forms.TextBox()
        Me.TextBox_Contact = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Button_Valider_Info_Affaire = New System.Windows.Forms.Button()
        Me.Button_save_info_logo = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox_numero_affaire = New System.Windows.Forms.TextBox()
        Me.TextBox_nom_client = New System.Windows.Forms.TextBox()
        Me.TextBox_service_client = New System.Windows.Forms.TextBox()
        Me.TextBox_titre_affaire = New System.Windows.Forms.TextBox()
        Me.TextBox_ss_titre_affaire = New System.Windows.Forms.TextBox()
        Me.TextBox_titre_plan = New System.Windows.Forms.TextBox()
        Me.TextBox_ss_titre_plan = New System.Windows.Forms.TextBox()
        Me.TextBox_numero_plan = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TabPage_info = New System.Windows.Forms.TabPage()
        Me.TextBox_Reseau = New System.Windows.Forms.TextBox()
        Me.Label43aaa = New System.Windows.Forms.Label()
        Me.TextBox_description_3 = New System.Windows.Forms.TextBox()
        Me.TextBox_description_2 = New System.Windows.Forms.TextBox()
        Me.TextBox_description_1 = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_commentaire = New System.Windows.Forms.TextBox()
        Me.TextBox_nom_coffret = New System.Windows.Forms.TextBox()
        Me.Label26aaa = New System.Windows.Forms.Label()
        Me.TextBox_Arrivée_longueur = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_description = New System.Windows.Forms.TextBox()
        Me.TextBox_origine = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_type_cable = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_cable = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_puissance = New System.Windows.Forms.TextBox()
        Me.Label36aaa = New System.Windows.Forms.Label()
        Me.Label37aa = New System.Windows.Forms.Label()
        Me.Label38aa = New System.Windows.Forms.Label()
        Me.Label39aaa = New System.Windows.Forms.Label()
        Me.Label40aaa = New System.Windows.Forms.Label()
        Me.Label41aaa = New System.Windows.Forms.Label()
        Me.Label42aaa = New System.Windows.Forms.Label()
        Me.Label_500aaa = New System.Windows.Forms.Label()
        Me.Button_valider_maj_icc = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox_Régime_de_neutre = New System.Windows.Forms.TextBox()
        Me.Label34aaa = New System.Windows.Forms.Label()
        Me.TextBox_IK2 = New System.Windows.Forms.TextBox()
        Me.Label33fdbfdd = New System.Windows.Forms.Label()
        Me.TextBox_IK1 = New System.Windows.Forms.TextBox()
        Me.Label32fdfd = New System.Windows.Forms.Label()
        Me.TabPage_Indice = New System.Windows.Forms.TabPage()
        Me.Button_Valid_Cartouche = New System.Windows.Forms.Button()
        Me.DataGridView_Indice = New System.Windows.Forms.DataGridView()
        Me.Column_Indice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Dessiné = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Verifié = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Approuvé = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip_Indice = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage_Départs = New System.Windows.Forms.TabPage()
        Me.DataGridView_Départs = New System.Windows.Forms.DataGridView()
        Me.HANDLE_DEPART = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_CONDUCTEUR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_PROTECTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_ACCESSOIRE_PROTECTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_APRES_PROT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_RACCORDEMENT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_AMONT_RAC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NOM_DEPART = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DESCRIPTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_CABLE = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.CABLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PUISSANCE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LONGUEUR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COMMENTAIRE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.INTENSITE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DIFFERENTIEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AMONT_RAC = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.APRES_PROT = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE_APRES_PROT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ACCESSOIRE_PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE_ACCESSOIRE_PROTECTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RACCORDEMENT = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE_RACCORDEMENT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Nom_bornier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip_depart = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_dupliquer_amont = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_dupliquer_aval = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopierLigneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_supp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.SupprimerCelluleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopierJeuDeBarreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerJeuDeBarreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_Undo_Depart = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton6 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem_open_verif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem_Descrption_Type_Verif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Doublon = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem_Inserer_des_départs_types = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_undo_Depart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Exporter_Excel_schema = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_imoorter_excel = New System.Windows.Forms.ToolStripButton()
        Me.TabPage_Reperer = New System.Windows.Forms.TabPage()
        Me.CheckBox_Nomenclature = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Mise_a_jour_bornier = New System.Windows.Forms.CheckBox()
        Me.CheckBox_last_indice_folio = New System.Windows.Forms.CheckBox()
        Me.CheckBox_MAJ_Carnet_cables = New System.Windows.Forms.CheckBox()
        Me.CheckBox_MAJ_Sommaire = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Bornes_Type_2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_nombre_folio = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Folio_MX = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.RadioButton_Lettre_MX = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Numero_MX = New System.Windows.Forms.RadioButton()
        Me.Label_exemple_MX = New System.Windows.Forms.Label()
        Me.TextBox_Texte_MX = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CheckBox_Folio_Contacteur = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox_Folio_Telerupt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_Valider_reperer = New System.Windows.Forms.Button()
        Me.Button_cocher = New System.Windows.Forms.Button()
        Me.CheckBox_reperer_bobine_mx = New System.Windows.Forms.CheckBox()
        Me.Button_decocher = New System.Windows.Forms.Button()
        Me.CheckBox_folio_protection = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RadioButton_lettre_Prot = New System.Windows.Forms.RadioButton()
        Me.RadioButton_numero_Prot = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioButton_lettre_contacteur = New System.Windows.Forms.RadioButton()
        Me.RadioButton_numero_contacteur = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.RadioButton_lettre_tel = New System.Windows.Forms.RadioButton()
        Me.RadioButton_numero_tel = New System.Windows.Forms.RadioButton()
        Me.CheckBox_folio = New System.Windows.Forms.CheckBox()
        Me.Label_exemple_contacteur = New System.Windows.Forms.Label()
        Me.TextBox_texte_contacteur = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CheckBox_bornes = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBox_disj = New System.Windows.Forms.CheckBox()
        Me.TextBox_Texte_Prot = New System.Windows.Forms.TextBox()
        Me.Label_exemple_tel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox_texte_tel = New System.Windows.Forms.TextBox()
        Me.Label_exemple_Prot = New System.Windows.Forms.Label()
        Me.CheckBox_tel = New System.Windows.Forms.CheckBox()
        Me.CheckBox_contacteur = New System.Windows.Forms.CheckBox()
        Me.TabPage_Outils = New System.Windows.Forms.TabPage()
        Me.Button_type_caneco = New System.Windows.Forms.Button()
        Me.Label26fd = New System.Windows.Forms.Label()
        Me.Button_verif_NC = New System.Windows.Forms.Button()
        Me.Label_100 = New System.Windows.Forms.Label()
        Me.Button_Note_de_calcul = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button_Creation_carnet_cable = New System.Windows.Forms.Button()
        Me.Button_creation_presentation = New System.Windows.Forms.Button()
        Me.TabPage_Aide = New System.Windows.Forms.TabPage()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label500 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TextBox_Email = New System.Windows.Forms.TextBox()
        Me.TextBox_Key = New System.Windows.Forms.TextBox()
        Me.Label_mon_compte = New System.Windows.Forms.Label()
        Me.LinkLabel_Creation_compte_utilisateur = New System.Windows.Forms.LinkLabel()
        Me.Button_copier = New System.Windows.Forms.Button()
        Me.Label_Texte_Mail = New System.Windows.Forms.Label()
        Me.Label_Clé_logiciel = New System.Windows.Forms.Label()
        Me.ToolStrip_Icones = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_close_dwg = New System.Windows.Forms.ToolStripButton()
        Me.NouveauToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OuvrirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.EnregistrerToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ImprimerToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_conception_auto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip_Texte_haut = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton_fichier = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OuvrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NouveauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnregistrerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnregistrerSousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImpressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.OutilsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimerPlusieursSchémasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton11 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SchémaElectriqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LangueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnifilaireOuMultifilaireToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer_USB = New System.Windows.Forms.Timer(Me.components)
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.SaveFileDialog_Excel_XLSX = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog_Excel_XLSX = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_Acces = New System.Windows.Forms.OpenFileDialog()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.RadioButton_reperer_plus_moins_baes = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ne_pas_reperer_plus_moins_baes = New System.Windows.Forms.RadioButton()
        Me.ContextMenuStrip_nomenclature.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip_Présentations.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl_Schema.SuspendLayout()
        Me.TabPage_Les_Folios.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ContextMenuStrip_treeview.SuspendLayout()
        Me.ToolStrip_Ajout_Folio.SuspendLayout()
        Me.TabPage_Cartouche.SuspendLayout()
        CType(Me.PictureBox_logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_info.SuspendLayout()
        Me.TabPage_Indice.SuspendLayout()
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Indice.SuspendLayout()
        Me.TabPage_Départs.SuspendLayout()
        CType(Me.DataGridView_Départs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_depart.SuspendLayout()
        Me.ToolStrip_Undo_Depart.SuspendLayout()
        Me.TabPage_Reperer.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage_Outils.SuspendLayout()
        Me.TabPage_Aide.SuspendLayout()
        Me.ToolStrip_Icones.SuspendLayout()
        Me.ToolStrip_Texte_haut.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'SaveFileDialog_DWG
        '
        resources.ApplyResources(Me.SaveFileDialog_DWG, "SaveFileDialog_DWG")
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.DefaultExt = "bmp"
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'ContextMenuStrip_nomenclature
        '
        Me.ContextMenuStrip_nomenclature.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip_nomenclature.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AfficherBlocToolStripMenuItem, Me.SupprimerToolStripMenuItem})
        Me.ContextMenuStrip_nomenclature.Name = "ContextMenuStrip_nomenclature"
        resources.ApplyResources(Me.ContextMenuStrip_nomenclature, "ContextMenuStrip_nomenclature")
        '
        'AfficherBlocToolStripMenuItem
        '
        Me.AfficherBlocToolStripMenuItem.Name = "AfficherBlocToolStripMenuItem"
        resources.ApplyResources(Me.AfficherBlocToolStripMenuItem, "AfficherBlocToolStripMenuItem")
        '
        'SupprimerToolStripMenuItem
        '
        Me.SupprimerToolStripMenuItem.Name = "SupprimerToolStripMenuItem"
        resources.ApplyResources(Me.SupprimerToolStripMenuItem, "SupprimerToolStripMenuItem")
        '
        'ImageList_Applications
        '
        Me.ImageList_Applications.ImageStream = CType(resources.GetObject("ImageList_Applications.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Applications.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Applications.Images.SetKeyName(0, "Schéma electrique")
        Me.ImageList_Applications.Images.SetKeyName(1, "Nomenclature")
        Me.ImageList_Applications.Images.SetKeyName(2, "Plan d'implantations")
        '
        'OpenFileDialog_DWG
        '
        resources.ApplyResources(Me.OpenFileDialog_DWG, "OpenFileDialog_DWG")
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.ControlText
        Me.SplitContainer1.Panel1.Controls.Add(Me.StatusStrip_Présentations)
        Me.SplitContainer1.Panel1.Controls.Add(Me.panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl_Schema)
        '
        'StatusStrip_Présentations
        '
        Me.StatusStrip_Présentations.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip_Présentations.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox_Liste_presentation, Me.ToolStripProgressBar_DWG, Me.ToolStripStatusLabel_En_cours})
        resources.ApplyResources(Me.StatusStrip_Présentations, "StatusStrip_Présentations")
        Me.StatusStrip_Présentations.Name = "StatusStrip_Présentations"
        '
        'ToolStripComboBox_Liste_presentation
        '
        Me.ToolStripComboBox_Liste_presentation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ToolStripComboBox_Liste_presentation, "ToolStripComboBox_Liste_presentation")
        Me.ToolStripComboBox_Liste_presentation.Name = "ToolStripComboBox_Liste_presentation"
        '
        'ToolStripProgressBar_DWG
        '
        Me.ToolStripProgressBar_DWG.Maximum = 50
        Me.ToolStripProgressBar_DWG.Name = "ToolStripProgressBar_DWG"
        resources.ApplyResources(Me.ToolStripProgressBar_DWG, "ToolStripProgressBar_DWG")
        '
        'ToolStripStatusLabel_En_cours
        '
        Me.ToolStripStatusLabel_En_cours.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel_En_cours.Name = "ToolStripStatusLabel_En_cours"
        resources.ApplyResources(Me.ToolStripStatusLabel_En_cours, "ToolStripStatusLabel_En_cours")
        '
        'panel1
        '
        Me.panel1.AllowDrop = True
        Me.panel1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.panel1.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.panel1, "panel1")
        Me.panel1.Name = "panel1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.ToolStripMenuItem_opendwg})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripMenuItem_opendwg
        '
        Me.ToolStripMenuItem_opendwg.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStripMenuItem_opendwg.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripMenuItem_opendwg.Name = "ToolStripMenuItem_opendwg"
        resources.ApplyResources(Me.ToolStripMenuItem_opendwg, "ToolStripMenuItem_opendwg")
        '
        'TabControl_Schema
        '
        resources.ApplyResources(Me.TabControl_Schema, "TabControl_Schema")
        Me.TabControl_Schema.Controls.Add(Me.TabPage_Les_Folios)
        Me.TabControl_Schema.Controls.Add(Me.TabPage_Cartouche)
        Me.TabControl_Schema.Controls.Add(Me.TabPage_info)
        Me.TabControl_Schema.Controls.Add(Me.TabPage_Indice)
        Me.TabControl_Schema.Controls.Add(Me.TabPage_Départs)
        Me.TabControl_Schema.Controls.Add(Me.TabPage_Reperer)
        Me.TabControl_Schema.Controls.Add(Me.TabPage_Outils)
        Me.TabControl_Schema.Controls.Add(Me.TabPage_Aide)
        Me.TabControl_Schema.Name = "TabControl_Schema"
        Me.TabControl_Schema.SelectedIndex = 0
        '
        'TabPage_Les_Folios
        '
        Me.TabPage_Les_Folios.Controls.Add(Me.Panel6)
        Me.TabPage_Les_Folios.Controls.Add(Me.ToolStrip_Ajout_Folio)
        resources.ApplyResources(Me.TabPage_Les_Folios, "TabPage_Les_Folios")
        Me.TabPage_Les_Folios.Name = "TabPage_Les_Folios"
        Me.TabPage_Les_Folios.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.TreeView_Folio)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'TreeView_Folio
        '
        Me.TreeView_Folio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView_Folio.ContextMenuStrip = Me.ContextMenuStrip_treeview
        resources.ApplyResources(Me.TreeView_Folio, "TreeView_Folio")
        Me.TreeView_Folio.ImageList = Me.ImageList_Applications
        Me.TreeView_Folio.Name = "TreeView_Folio"
        Me.TreeView_Folio.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("TreeView_Folio.Nodes"), System.Windows.Forms.TreeNode)})
        Me.TreeView_Folio.Nodes(0).Name = "Noeud_Folios"
        Me.TreeView_Folio.ShowPlusMinus = False
        Me.TreeView_Folio.ShowRootLines = False
        '
        'ContextMenuStrip_treeview
        '
        Me.ContextMenuStrip_treeview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenomerLeFolioToolStripMenuItem})
        Me.ContextMenuStrip_treeview.Name = "ContextMenuStrip_treeview"
        resources.ApplyResources(Me.ContextMenuStrip_treeview, "ContextMenuStrip_treeview")
        '
        'RenomerLeFolioToolStripMenuItem
        '
        Me.RenomerLeFolioToolStripMenuItem.Name = "RenomerLeFolioToolStripMenuItem"
        resources.ApplyResources(Me.RenomerLeFolioToolStripMenuItem, "RenomerLeFolioToolStripMenuItem")
        '
        'ToolStrip_Ajout_Folio
        '
        Me.ToolStrip_Ajout_Folio.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStrip_Ajout_Folio.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Ajout_Folio.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_Ajout_Folio.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Inserer_dwg, Me.ToolStripSeparator1, Me.ToolStripButton2, Me.ToolStripTextBox_Nbre_folio, Me.Nouveau_FOLIO_ToolStripButton_Ajouter, Me.ToolStripSeparator13, Me.ToolStripDropDownButton4, Me.ToolStripSeparator16, Me.ToolStripButton_supprimer_folio})
        resources.ApplyResources(Me.ToolStrip_Ajout_Folio, "ToolStrip_Ajout_Folio")
        Me.ToolStrip_Ajout_Folio.Name = "ToolStrip_Ajout_Folio"
        '
        'ToolStripButton_Inserer_dwg
        '
        Me.ToolStripButton_Inserer_dwg.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripButton_Inserer_dwg, "ToolStripButton_Inserer_dwg")
        Me.ToolStripButton_Inserer_dwg.Name = "ToolStripButton_Inserer_dwg"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripTextBox_Nbre_folio
        '
        Me.ToolStripTextBox_Nbre_folio.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripTextBox_Nbre_folio, "ToolStripTextBox_Nbre_folio")
        Me.ToolStripTextBox_Nbre_folio.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.ToolStripTextBox_Nbre_folio.Name = "ToolStripTextBox_Nbre_folio"
        '
        'Nouveau_FOLIO_ToolStripButton_Ajouter
        '
        Me.Nouveau_FOLIO_ToolStripButton_Ajouter.BackColor = System.Drawing.SystemColors.Control
        Me.Nouveau_FOLIO_ToolStripButton_Ajouter.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Nouveau_FOLIO_ToolStripButton_Ajouter, "Nouveau_FOLIO_ToolStripButton_Ajouter")
        Me.Nouveau_FOLIO_ToolStripButton_Ajouter.Name = "Nouveau_FOLIO_ToolStripButton_Ajouter"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'ToolStripDropDownButton4
        '
        Me.ToolStripDropDownButton4.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsérerUnFolioCarnetDeCâbleToolStripMenuItem, Me.InsérerUnFolioSommaire0À50ToolStripMenuItem, Me.InsérerUnFolioSommaire50À100ToolStripMenuItem, Me.InsérerUnBornierToolStripMenuItem})
        Me.ToolStripDropDownButton4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripDropDownButton4.Image = My.Resources.Resources.Icone_1
        resources.ApplyResources(Me.ToolStripDropDownButton4, "ToolStripDropDownButton4")
        Me.ToolStripDropDownButton4.Name = "ToolStripDropDownButton4"
        '
        'InsérerUnFolioCarnetDeCâbleToolStripMenuItem
        '
        Me.InsérerUnFolioCarnetDeCâbleToolStripMenuItem.Name = "InsérerUnFolioCarnetDeCâbleToolStripMenuItem"
        resources.ApplyResources(Me.InsérerUnFolioCarnetDeCâbleToolStripMenuItem, "InsérerUnFolioCarnetDeCâbleToolStripMenuItem")
        '
        'InsérerUnFolioSommaire0À50ToolStripMenuItem
        '
        Me.InsérerUnFolioSommaire0À50ToolStripMenuItem.Name = "InsérerUnFolioSommaire0À50ToolStripMenuItem"
        resources.ApplyResources(Me.InsérerUnFolioSommaire0À50ToolStripMenuItem, "InsérerUnFolioSommaire0À50ToolStripMenuItem")
        '
        'InsérerUnFolioSommaire50À100ToolStripMenuItem
        '
        Me.InsérerUnFolioSommaire50À100ToolStripMenuItem.Name = "InsérerUnFolioSommaire50À100ToolStripMenuItem"
        resources.ApplyResources(Me.InsérerUnFolioSommaire50À100ToolStripMenuItem, "InsérerUnFolioSommaire50À100ToolStripMenuItem")
        '
        'InsérerUnBornierToolStripMenuItem
        '
        Me.InsérerUnBornierToolStripMenuItem.Name = "InsérerUnBornierToolStripMenuItem"
        resources.ApplyResources(Me.InsérerUnBornierToolStripMenuItem, "InsérerUnBornierToolStripMenuItem")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'ToolStripButton_supprimer_folio
        '
        Me.ToolStripButton_supprimer_folio.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripButton_supprimer_folio, "ToolStripButton_supprimer_folio")
        Me.ToolStripButton_supprimer_folio.Name = "ToolStripButton_supprimer_folio"
        Me.ToolStripButton_supprimer_folio.Tag = "Supprimer folio sélectionné"
        '
        'TabPage_Cartouche
        '
        resources.ApplyResources(Me.TabPage_Cartouche, "TabPage_Cartouche")
        Me.TabPage_Cartouche.Controls.Add(Me.Button_parcourir_logo)
        Me.TabPage_Cartouche.Controls.Add(Me.PictureBox_logo)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_Logo)
        Me.TabPage_Cartouche.Controls.Add(Me.Label26ffd)
        Me.TabPage_Cartouche.Controls.Add(Me.Button_Maj_Info_Societe)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_nom_societe)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_Adresse)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_Code_postal_et_ville)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_Contact)
        Me.TabPage_Cartouche.Controls.Add(Me.Label12)
        Me.TabPage_Cartouche.Controls.Add(Me.Label28)
        Me.TabPage_Cartouche.Controls.Add(Me.Label29)
        Me.TabPage_Cartouche.Controls.Add(Me.Label30)
        Me.TabPage_Cartouche.Controls.Add(Me.Button_Valider_Info_Affaire)
        Me.TabPage_Cartouche.Controls.Add(Me.Button_save_info_logo)
        Me.TabPage_Cartouche.Controls.Add(Me.Label13)
        Me.TabPage_Cartouche.Controls.Add(Me.Label11)
        Me.TabPage_Cartouche.Controls.Add(Me.Label9)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_numero_affaire)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_nom_client)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_service_client)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_titre_affaire)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_ss_titre_affaire)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_titre_plan)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_ss_titre_plan)
        Me.TabPage_Cartouche.Controls.Add(Me.TextBox_numero_plan)
        Me.TabPage_Cartouche.Controls.Add(Me.Label18)
        Me.TabPage_Cartouche.Controls.Add(Me.Label19)
        Me.TabPage_Cartouche.Controls.Add(Me.Label20)
        Me.TabPage_Cartouche.Controls.Add(Me.Label21)
        Me.TabPage_Cartouche.Controls.Add(Me.Label22)
        Me.TabPage_Cartouche.Controls.Add(Me.Label23)
        Me.TabPage_Cartouche.Controls.Add(Me.Label24)
        Me.TabPage_Cartouche.Controls.Add(Me.Label25)
        Me.TabPage_Cartouche.Name = "TabPage_Cartouche"
        Me.TabPage_Cartouche.UseVisualStyleBackColor = True
        '
        'Button_parcourir_logo
        '
        resources.ApplyResources(Me.Button_parcourir_logo, "Button_parcourir_logo")
        Me.Button_parcourir_logo.Name = "Button_parcourir_logo"
        Me.Button_parcourir_logo.UseVisualStyleBackColor = True
        '
        'PictureBox_logo
        '
        resources.ApplyResources(Me.PictureBox_logo, "PictureBox_logo")
        Me.PictureBox_logo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_logo.Name = "PictureBox_logo"
        Me.PictureBox_logo.TabStop = False
        '
        'TextBox_Logo
        '
        resources.ApplyResources(Me.TextBox_Logo, "TextBox_Logo")
        Me.TextBox_Logo.Name = "TextBox_Logo"
        '
        'Label26ffd
        '
        resources.ApplyResources(Me.Label26ffd, "Label26ffd")
        Me.Label26ffd.Name = "Label26ffd"
        '
        'Button_Maj_Info_Societe
        '
        resources.ApplyResources(Me.Button_Maj_Info_Societe, "Button_Maj_Info_Societe")
        Me.Button_Maj_Info_Societe.Name = "Button_Maj_Info_Societe"
        Me.Button_Maj_Info_Societe.UseVisualStyleBackColor = True
        '
        'TextBox_nom_societe
        '
        resources.ApplyResources(Me.TextBox_nom_societe, "TextBox_nom_societe")
        Me.TextBox_nom_societe.Name = "TextBox_nom_societe"
        '
        'TextBox_Adresse
        '
        resources.ApplyResources(Me.TextBox_Adresse, "TextBox_Adresse")
        Me.TextBox_Adresse.Name = "TextBox_Adresse"
        '
        'TextBox_Code_postal_et_ville
        '
        resources.ApplyResources(Me.TextBox_Code_postal_et_ville, "TextBox_Code_postal_et_ville")
        Me.TextBox_Code_postal_et_ville.Name = "TextBox_Code_postal_et_ville"
        '
        'TextBox_Contact
        '
        resources.ApplyResources(Me.TextBox_Contact, "TextBox_Contact")
        Me.TextBox_Contact.Name = "TextBox_Contact"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'Button_Valider_Info_Affaire
        '
        resources.ApplyResources(Me.Button_Valider_Info_Affaire, "Button_Valider_Info_Affaire")
        Me.Button_Valider_Info_Affaire.Name = "Button_Valider_Info_Affaire"
        Me.Button_Valider_Info_Affaire.UseVisualStyleBackColor = True
        '
        'Button_save_info_logo
        '
        resources.ApplyResources(Me.Button_save_info_logo, "Button_save_info_logo")
        Me.Button_save_info_logo.Name = "Button_save_info_logo"
        Me.Button_save_info_logo.UseVisualStyleBackColor = True
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label11.Name = "Label11"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label9.Name = "Label9"
        '
        'TextBox_numero_affaire
        '
        resources.ApplyResources(Me.TextBox_numero_affaire, "TextBox_numero_affaire")
        Me.TextBox_numero_affaire.Name = "TextBox_numero_affaire"
        '
        'TextBox_nom_client
        '
        resources.ApplyResources(Me.TextBox_nom_client, "TextBox_nom_client")
        Me.TextBox_nom_client.Name = "TextBox_nom_client"
        '
        'TextBox_service_client
        '
        resources.ApplyResources(Me.TextBox_service_client, "TextBox_service_client")
        Me.TextBox_service_client.Name = "TextBox_service_client"
        '
        'TextBox_titre_affaire
        '
        resources.ApplyResources(Me.TextBox_titre_affaire, "TextBox_titre_affaire")
        Me.TextBox_titre_affaire.Name = "TextBox_titre_affaire"
        '
        'TextBox_ss_titre_affaire
        '
        resources.ApplyResources(Me.TextBox_ss_titre_affaire, "TextBox_ss_titre_affaire")
        Me.TextBox_ss_titre_affaire.Name = "TextBox_ss_titre_affaire"
        '
        'TextBox_titre_plan
        '
        resources.ApplyResources(Me.TextBox_titre_plan, "TextBox_titre_plan")
        Me.TextBox_titre_plan.Name = "TextBox_titre_plan"
        '
        'TextBox_ss_titre_plan
        '
        resources.ApplyResources(Me.TextBox_ss_titre_plan, "TextBox_ss_titre_plan")
        Me.TextBox_ss_titre_plan.Name = "TextBox_ss_titre_plan"
        '
        'TextBox_numero_plan
        '
        resources.ApplyResources(Me.TextBox_numero_plan, "TextBox_numero_plan")
        Me.TextBox_numero_plan.Name = "TextBox_numero_plan"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'TabPage_info
        '
        Me.TabPage_info.Controls.Add(Me.TextBox_Reseau)
        Me.TabPage_info.Controls.Add(Me.Label43aaa)
        Me.TabPage_info.Controls.Add(Me.TextBox_description_3)
        Me.TabPage_info.Controls.Add(Me.TextBox_description_2)
        Me.TabPage_info.Controls.Add(Me.TextBox_description_1)
        Me.TabPage_info.Controls.Add(Me.TextBox_Arrivée_commentaire)
        Me.TabPage_info.Controls.Add(Me.TextBox_nom_coffret)
        Me.TabPage_info.Controls.Add(Me.Label26aaa)
        Me.TabPage_info.Controls.Add(Me.TextBox_Arrivée_longueur)
        Me.TabPage_info.Controls.Add(Me.TextBox_Arrivée_description)
        Me.TabPage_info.Controls.Add(Me.TextBox_origine)
        Me.TabPage_info.Controls.Add(Me.TextBox_Arrivée_type_cable)
        Me.TabPage_info.Controls.Add(Me.TextBox_Arrivée_cable)
        Me.TabPage_info.Controls.Add(Me.TextBox_Arrivée_puissance)
        Me.TabPage_info.Controls.Add(Me.Label36aaa)
        Me.TabPage_info.Controls.Add(Me.Label37aa)
        Me.TabPage_info.Controls.Add(Me.Label38aa)
        Me.TabPage_info.Controls.Add(Me.Label39aaa)
        Me.TabPage_info.Controls.Add(Me.Label40aaa)
        Me.TabPage_info.Controls.Add(Me.Label41aaa)
        Me.TabPage_info.Controls.Add(Me.Label42aaa)
        Me.TabPage_info.Controls.Add(Me.Label_500aaa)
        Me.TabPage_info.Controls.Add(Me.Button_valider_maj_icc)
        Me.TabPage_info.Controls.Add(Me.Label35)
        Me.TabPage_info.Controls.Add(Me.TextBox_Régime_de_neutre)
        Me.TabPage_info.Controls.Add(Me.Label34aaa)
        Me.TabPage_info.Controls.Add(Me.TextBox_IK2)
        Me.TabPage_info.Controls.Add(Me.Label33fdbfdd)
        Me.TabPage_info.Controls.Add(Me.TextBox_IK1)
        Me.TabPage_info.Controls.Add(Me.Label32fdfd)
        resources.ApplyResources(Me.TabPage_info, "TabPage_info")
        Me.TabPage_info.Name = "TabPage_info"
        Me.TabPage_info.UseVisualStyleBackColor = True
        '
        'TextBox_Reseau
        '
        resources.ApplyResources(Me.TextBox_Reseau, "TextBox_Reseau")
        Me.TextBox_Reseau.Name = "TextBox_Reseau"
        '
        'Label43aaa
        '
        resources.ApplyResources(Me.Label43aaa, "Label43aaa")
        Me.Label43aaa.Name = "Label43aaa"
        '
        'TextBox_description_3
        '
        resources.ApplyResources(Me.TextBox_description_3, "TextBox_description_3")
        Me.TextBox_description_3.Name = "TextBox_description_3"
        '
        'TextBox_description_2
        '
        resources.ApplyResources(Me.TextBox_description_2, "TextBox_description_2")
        Me.TextBox_description_2.Name = "TextBox_description_2"
        '
        'TextBox_description_1
        '
        resources.ApplyResources(Me.TextBox_description_1, "TextBox_description_1")
        Me.TextBox_description_1.Name = "TextBox_description_1"
        '
        'TextBox_Arrivée_commentaire
        '
        resources.ApplyResources(Me.TextBox_Arrivée_commentaire, "TextBox_Arrivée_commentaire")
        Me.TextBox_Arrivée_commentaire.Name = "TextBox_Arrivée_commentaire"
        '
        'TextBox_nom_coffret
        '
        resources.ApplyResources(Me.TextBox_nom_coffret, "TextBox_nom_coffret")
        Me.TextBox_nom_coffret.Name = "TextBox_nom_coffret"
        '
        'Label26aaa
        '
        resources.ApplyResources(Me.Label26aaa, "Label26aaa")
        Me.Label26aaa.Name = "Label26aaa"
        '
        'TextBox_Arrivée_longueur
        '
        resources.ApplyResources(Me.TextBox_Arrivée_longueur, "TextBox_Arrivée_longueur")
        Me.TextBox_Arrivée_longueur.Name = "TextBox_Arrivée_longueur"
        '
        'TextBox_Arrivée_description
        '
        resources.ApplyResources(Me.TextBox_Arrivée_description, "TextBox_Arrivée_description")
        Me.TextBox_Arrivée_description.Name = "TextBox_Arrivée_description"
        '
        'TextBox_origine
        '
        resources.ApplyResources(Me.TextBox_origine, "TextBox_origine")
        Me.TextBox_origine.Name = "TextBox_origine"
        '
        'TextBox_Arrivée_type_cable
        '
        resources.ApplyResources(Me.TextBox_Arrivée_type_cable, "TextBox_Arrivée_type_cable")
        Me.TextBox_Arrivée_type_cable.Name = "TextBox_Arrivée_type_cable"
        '
        'TextBox_Arrivée_cable
        '
        resources.ApplyResources(Me.TextBox_Arrivée_cable, "TextBox_Arrivée_cable")
        Me.TextBox_Arrivée_cable.Name = "TextBox_Arrivée_cable"
        '
        'TextBox_Arrivée_puissance
        '
        resources.ApplyResources(Me.TextBox_Arrivée_puissance, "TextBox_Arrivée_puissance")
        Me.TextBox_Arrivée_puissance.Name = "TextBox_Arrivée_puissance"
        '
        'Label36aaa
        '
        resources.ApplyResources(Me.Label36aaa, "Label36aaa")
        Me.Label36aaa.Name = "Label36aaa"
        '
        'Label37aa
        '
        resources.ApplyResources(Me.Label37aa, "Label37aa")
        Me.Label37aa.Name = "Label37aa"
        '
        'Label38aa
        '
        resources.ApplyResources(Me.Label38aa, "Label38aa")
        Me.Label38aa.Name = "Label38aa"
        '
        'Label39aaa
        '
        resources.ApplyResources(Me.Label39aaa, "Label39aaa")
        Me.Label39aaa.Name = "Label39aaa"
        '
        'Label40aaa
        '
        resources.ApplyResources(Me.Label40aaa, "Label40aaa")
        Me.Label40aaa.Name = "Label40aaa"
        '
        'Label41aaa
        '
        resources.ApplyResources(Me.Label41aaa, "Label41aaa")
        Me.Label41aaa.Name = "Label41aaa"
        '
        'Label42aaa
        '
        resources.ApplyResources(Me.Label42aaa, "Label42aaa")
        Me.Label42aaa.Name = "Label42aaa"
        '
        'Label_500aaa
        '
        resources.ApplyResources(Me.Label_500aaa, "Label_500aaa")
        Me.Label_500aaa.Name = "Label_500aaa"
        '
        'Button_valider_maj_icc
        '
        resources.ApplyResources(Me.Button_valider_maj_icc, "Button_valider_maj_icc")
        Me.Button_valider_maj_icc.Name = "Button_valider_maj_icc"
        Me.Button_valider_maj_icc.UseVisualStyleBackColor = True
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label35.Name = "Label35"
        '
        'TextBox_Régime_de_neutre
        '
        resources.ApplyResources(Me.TextBox_Régime_de_neutre, "TextBox_Régime_de_neutre")
        Me.TextBox_Régime_de_neutre.Name = "TextBox_Régime_de_neutre"
        '
        'Label34aaa
        '
        resources.ApplyResources(Me.Label34aaa, "Label34aaa")
        Me.Label34aaa.Name = "Label34aaa"
        '
        'TextBox_IK2
        '
        resources.ApplyResources(Me.TextBox_IK2, "TextBox_IK2")
        Me.TextBox_IK2.Name = "TextBox_IK2"
        '
        'Label33fdbfdd
        '
        resources.ApplyResources(Me.Label33fdbfdd, "Label33fdbfdd")
        Me.Label33fdbfdd.Name = "Label33fdbfdd"
        '
        'TextBox_IK1
        '
        resources.ApplyResources(Me.TextBox_IK1, "TextBox_IK1")
        Me.TextBox_IK1.Name = "TextBox_IK1"
        '
        'Label32fdfd
        '
        resources.ApplyResources(Me.Label32fdfd, "Label32fdfd")
        Me.Label32fdfd.Name = "Label32fdfd"
        '
        'TabPage_Indice
        '
        Me.TabPage_Indice.Controls.Add(Me.Button_Valid_Cartouche)
        Me.TabPage_Indice.Controls.Add(Me.DataGridView_Indice)
        resources.ApplyResources(Me.TabPage_Indice, "TabPage_Indice")
        Me.TabPage_Indice.Name = "TabPage_Indice"
        Me.TabPage_Indice.UseVisualStyleBackColor = True
        '
        'Button_Valid_Cartouche
        '
        resources.ApplyResources(Me.Button_Valid_Cartouche, "Button_Valid_Cartouche")
        Me.Button_Valid_Cartouche.Name = "Button_Valid_Cartouche"
        Me.Button_Valid_Cartouche.UseVisualStyleBackColor = True
        '
        'DataGridView_Indice
        '
        Me.DataGridView_Indice.AllowUserToAddRows = False
        Me.DataGridView_Indice.AllowUserToDeleteRows = False
        Me.DataGridView_Indice.AllowUserToResizeColumns = False
        Me.DataGridView_Indice.AllowUserToResizeRows = False
        resources.ApplyResources(Me.DataGridView_Indice, "DataGridView_Indice")
        Me.DataGridView_Indice.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Indice.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Indice, Me.Column_Date, Me.Column_Description, Me.Column_Dessiné, Me.Column_Verifié, Me.Column_Approuvé})
        Me.DataGridView_Indice.ContextMenuStrip = Me.ContextMenuStrip_Indice
        Me.DataGridView_Indice.Name = "DataGridView_Indice"
        Me.DataGridView_Indice.RowHeadersVisible = False
        '
        'Column_Indice
        '
        Me.Column_Indice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column_Indice, "Column_Indice")
        Me.Column_Indice.Name = "Column_Indice"
        Me.Column_Indice.ReadOnly = True
        Me.Column_Indice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Date
        '
        Me.Column_Date.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column_Date, "Column_Date")
        Me.Column_Date.Name = "Column_Date"
        Me.Column_Date.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Description
        '
        Me.Column_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_Description, "Column_Description")
        Me.Column_Description.Name = "Column_Description"
        Me.Column_Description.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Dessiné
        '
        Me.Column_Dessiné.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column_Dessiné, "Column_Dessiné")
        Me.Column_Dessiné.Name = "Column_Dessiné"
        Me.Column_Dessiné.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Verifié
        '
        Me.Column_Verifié.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column_Verifié, "Column_Verifié")
        Me.Column_Verifié.Name = "Column_Verifié"
        Me.Column_Verifié.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Approuvé
        '
        Me.Column_Approuvé.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column_Approuvé, "Column_Approuvé")
        Me.Column_Approuvé.Name = "Column_Approuvé"
        Me.Column_Approuvé.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip_Indice
        '
        Me.ContextMenuStrip_Indice.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip_Indice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        Me.ContextMenuStrip_Indice.Name = "ContextMenuStrip_nomenclature"
        resources.ApplyResources(Me.ContextMenuStrip_Indice, "ContextMenuStrip_Indice")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'TabPage_Départs
        '
        Me.TabPage_Départs.Controls.Add(Me.DataGridView_Départs)
        Me.TabPage_Départs.Controls.Add(Me.ToolStrip_Undo_Depart)
        resources.ApplyResources(Me.TabPage_Départs, "TabPage_Départs")
        Me.TabPage_Départs.Name = "TabPage_Départs"
        Me.TabPage_Départs.UseVisualStyleBackColor = True
        '
        'DataGridView_Départs
        '
        Me.DataGridView_Départs.AllowDrop = True
        Me.DataGridView_Départs.AllowUserToAddRows = False
        Me.DataGridView_Départs.AllowUserToDeleteRows = False
        Me.DataGridView_Départs.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DataGridView_Départs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView_Départs.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Départs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView_Départs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Départs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HANDLE_DEPART, Me.HANDLE_CONDUCTEUR, Me.HANDLE_PROTECTION, Me.HANDLE_ACCESSOIRE_PROTECTION, Me.HANDLE_APRES_PROT, Me.HANDLE_RACCORDEMENT, Me.HANDLE_AMONT_RAC, Me.NOM_DEPART, Me.DESCRIPTION, Me.TYPE_CABLE, Me.CABLE, Me.PUISSANCE, Me.LONGUEUR, Me.COMMENTAIRE, Me.TYPE_PROTECTION, Me.PROTECTION, Me.REPERE, Me.INTENSITE, Me.DIFFERENTIEL, Me.TYPE, Me.TYPE_2, Me.TYPE_3, Me.AMONT_RAC, Me.APRES_PROT, Me.REPERE_APRES_PROT, Me.ACCESSOIRE_PROTECTION, Me.REPERE_ACCESSOIRE_PROTECTION, Me.RACCORDEMENT, Me.REPERE_RACCORDEMENT, Me.Column_Nom_bornier})
        Me.DataGridView_Départs.ContextMenuStrip = Me.ContextMenuStrip_depart
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Départs.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.DataGridView_Départs, "DataGridView_Départs")
        Me.DataGridView_Départs.Name = "DataGridView_Départs"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Départs.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView_Départs.RowHeadersVisible = False
        '
        'HANDLE_DEPART
        '
        Me.HANDLE_DEPART.Frozen = True
        resources.ApplyResources(Me.HANDLE_DEPART, "HANDLE_DEPART")
        Me.HANDLE_DEPART.Name = "HANDLE_DEPART"
        Me.HANDLE_DEPART.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_CONDUCTEUR
        '
        Me.HANDLE_CONDUCTEUR.Frozen = True
        resources.ApplyResources(Me.HANDLE_CONDUCTEUR, "HANDLE_CONDUCTEUR")
        Me.HANDLE_CONDUCTEUR.Name = "HANDLE_CONDUCTEUR"
        '
        'HANDLE_PROTECTION
        '
        Me.HANDLE_PROTECTION.Frozen = True
        resources.ApplyResources(Me.HANDLE_PROTECTION, "HANDLE_PROTECTION")
        Me.HANDLE_PROTECTION.Name = "HANDLE_PROTECTION"
        Me.HANDLE_PROTECTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_ACCESSOIRE_PROTECTION
        '
        Me.HANDLE_ACCESSOIRE_PROTECTION.Frozen = True
        resources.ApplyResources(Me.HANDLE_ACCESSOIRE_PROTECTION, "HANDLE_ACCESSOIRE_PROTECTION")
        Me.HANDLE_ACCESSOIRE_PROTECTION.Name = "HANDLE_ACCESSOIRE_PROTECTION"
        Me.HANDLE_ACCESSOIRE_PROTECTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_APRES_PROT
        '
        Me.HANDLE_APRES_PROT.Frozen = True
        resources.ApplyResources(Me.HANDLE_APRES_PROT, "HANDLE_APRES_PROT")
        Me.HANDLE_APRES_PROT.Name = "HANDLE_APRES_PROT"
        Me.HANDLE_APRES_PROT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_RACCORDEMENT
        '
        Me.HANDLE_RACCORDEMENT.Frozen = True
        resources.ApplyResources(Me.HANDLE_RACCORDEMENT, "HANDLE_RACCORDEMENT")
        Me.HANDLE_RACCORDEMENT.Name = "HANDLE_RACCORDEMENT"
        Me.HANDLE_RACCORDEMENT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_AMONT_RAC
        '
        Me.HANDLE_AMONT_RAC.Frozen = True
        resources.ApplyResources(Me.HANDLE_AMONT_RAC, "HANDLE_AMONT_RAC")
        Me.HANDLE_AMONT_RAC.Name = "HANDLE_AMONT_RAC"
        '
        'NOM_DEPART
        '
        Me.NOM_DEPART.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.GreenYellow
        Me.NOM_DEPART.DefaultCellStyle = DataGridViewCellStyle3
        Me.NOM_DEPART.Frozen = True
        resources.ApplyResources(Me.NOM_DEPART, "NOM_DEPART")
        Me.NOM_DEPART.MaxInputLength = 100
        Me.NOM_DEPART.Name = "NOM_DEPART"
        Me.NOM_DEPART.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DESCRIPTION
        '
        Me.DESCRIPTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.GreenYellow
        Me.DESCRIPTION.DefaultCellStyle = DataGridViewCellStyle9
        Me.DESCRIPTION.Frozen = True
        resources.ApplyResources(Me.DESCRIPTION, "DESCRIPTION")
        Me.DESCRIPTION.MaxInputLength = 100
        Me.DESCRIPTION.Name = "DESCRIPTION"
        Me.DESCRIPTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TYPE_CABLE
        '
        Me.TYPE_CABLE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.GreenYellow
        Me.TYPE_CABLE.DefaultCellStyle = DataGridViewCellStyle4
        Me.TYPE_CABLE.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.TYPE_CABLE.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TYPE_CABLE.Frozen = True
        resources.ApplyResources(Me.TYPE_CABLE, "TYPE_CABLE")
        Me.TYPE_CABLE.Items.AddRange(New Object() {"U-1000 R2V", "U-1000 AR2V", "CR1", "H07RNF"})
        Me.TYPE_CABLE.Name = "TYPE_CABLE"
        Me.TYPE_CABLE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'CABLE
        '
        Me.CABLE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.GreenYellow
        Me.CABLE.DefaultCellStyle = DataGridViewCellStyle5
        Me.CABLE.Frozen = True
        resources.ApplyResources(Me.CABLE, "CABLE")
        Me.CABLE.MaxInputLength = 100
        Me.CABLE.Name = "CABLE"
        Me.CABLE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PUISSANCE
        '
        Me.PUISSANCE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.GreenYellow
        Me.PUISSANCE.DefaultCellStyle = DataGridViewCellStyle11
        Me.PUISSANCE.Frozen = True
        resources.ApplyResources(Me.PUISSANCE, "PUISSANCE")
        Me.PUISSANCE.MaxInputLength = 100
        Me.PUISSANCE.Name = "PUISSANCE"
        Me.PUISSANCE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LONGUEUR
        '
        Me.LONGUEUR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.GreenYellow
        Me.LONGUEUR.DefaultCellStyle = DataGridViewCellStyle12
        Me.LONGUEUR.Frozen = True
        resources.ApplyResources(Me.LONGUEUR, "LONGUEUR")
        Me.LONGUEUR.MaxInputLength = 100
        Me.LONGUEUR.Name = "LONGUEUR"
        Me.LONGUEUR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'COMMENTAIRE
        '
        Me.COMMENTAIRE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.GreenYellow
        Me.COMMENTAIRE.DefaultCellStyle = DataGridViewCellStyle13
        resources.ApplyResources(Me.COMMENTAIRE, "COMMENTAIRE")
        Me.COMMENTAIRE.MaxInputLength = 100
        Me.COMMENTAIRE.Name = "COMMENTAIRE"
        Me.COMMENTAIRE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TYPE_PROTECTION
        '
        Me.TYPE_PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TYPE_PROTECTION.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.TYPE_PROTECTION.DisplayStyleForCurrentCellOnly = True
        Me.TYPE_PROTECTION.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.TYPE_PROTECTION, "TYPE_PROTECTION")
        Me.TYPE_PROTECTION.Items.AddRange(New Object() {"", "Mono", "Tétra", "Tri", "Uni+Neutre"})
        Me.TYPE_PROTECTION.Name = "TYPE_PROTECTION"
        Me.TYPE_PROTECTION.Sorted = True
        '
        'PROTECTION
        '
        Me.PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PROTECTION.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.PROTECTION.DisplayStyleForCurrentCellOnly = True
        Me.PROTECTION.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.PROTECTION, "PROTECTION")
        Me.PROTECTION.Name = "PROTECTION"
        '
        'REPERE
        '
        Me.REPERE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.REPERE, "REPERE")
        Me.REPERE.MaxInputLength = 100
        Me.REPERE.Name = "REPERE"
        Me.REPERE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'INTENSITE
        '
        Me.INTENSITE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.INTENSITE, "INTENSITE")
        Me.INTENSITE.MaxInputLength = 100
        Me.INTENSITE.Name = "INTENSITE"
        Me.INTENSITE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DIFFERENTIEL
        '
        Me.DIFFERENTIEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.DIFFERENTIEL, "DIFFERENTIEL")
        Me.DIFFERENTIEL.MaxInputLength = 100
        Me.DIFFERENTIEL.Name = "DIFFERENTIEL"
        Me.DIFFERENTIEL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TYPE
        '
        Me.TYPE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.TYPE, "TYPE")
        Me.TYPE.MaxInputLength = 100
        Me.TYPE.Name = "TYPE"
        Me.TYPE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TYPE_2
        '
        Me.TYPE_2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.TYPE_2, "TYPE_2")
        Me.TYPE_2.MaxInputLength = 100
        Me.TYPE_2.Name = "TYPE_2"
        Me.TYPE_2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TYPE_3
        '
        Me.TYPE_3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.TYPE_3, "TYPE_3")
        Me.TYPE_3.MaxInputLength = 100
        Me.TYPE_3.Name = "TYPE_3"
        Me.TYPE_3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'AMONT_RAC
        '
        Me.AMONT_RAC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.AMONT_RAC.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.AMONT_RAC.DisplayStyleForCurrentCellOnly = True
        Me.AMONT_RAC.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.AMONT_RAC, "AMONT_RAC")
        Me.AMONT_RAC.Name = "AMONT_RAC"
        '
        'APRES_PROT
        '
        Me.APRES_PROT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.GreenYellow
        Me.APRES_PROT.DefaultCellStyle = DataGridViewCellStyle8
        Me.APRES_PROT.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.APRES_PROT.DisplayStyleForCurrentCellOnly = True
        Me.APRES_PROT.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.APRES_PROT, "APRES_PROT")
        Me.APRES_PROT.Name = "APRES_PROT"
        Me.APRES_PROT.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'REPERE_APRES_PROT
        '
        Me.REPERE_APRES_PROT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.GreenYellow
        Me.REPERE_APRES_PROT.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.REPERE_APRES_PROT, "REPERE_APRES_PROT")
        Me.REPERE_APRES_PROT.Name = "REPERE_APRES_PROT"
        Me.REPERE_APRES_PROT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ACCESSOIRE_PROTECTION
        '
        Me.ACCESSOIRE_PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ACCESSOIRE_PROTECTION.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.ACCESSOIRE_PROTECTION.DisplayStyleForCurrentCellOnly = True
        resources.ApplyResources(Me.ACCESSOIRE_PROTECTION, "ACCESSOIRE_PROTECTION")
        Me.ACCESSOIRE_PROTECTION.Name = "ACCESSOIRE_PROTECTION"
        Me.ACCESSOIRE_PROTECTION.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'REPERE_ACCESSOIRE_PROTECTION
        '
        Me.REPERE_ACCESSOIRE_PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.REPERE_ACCESSOIRE_PROTECTION, "REPERE_ACCESSOIRE_PROTECTION")
        Me.REPERE_ACCESSOIRE_PROTECTION.Name = "REPERE_ACCESSOIRE_PROTECTION"
        Me.REPERE_ACCESSOIRE_PROTECTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'RACCORDEMENT
        '
        Me.RACCORDEMENT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.GreenYellow
        Me.RACCORDEMENT.DefaultCellStyle = DataGridViewCellStyle14
        Me.RACCORDEMENT.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.RACCORDEMENT.DisplayStyleForCurrentCellOnly = True
        resources.ApplyResources(Me.RACCORDEMENT, "RACCORDEMENT")
        Me.RACCORDEMENT.Name = "RACCORDEMENT"
        '
        'REPERE_RACCORDEMENT
        '
        Me.REPERE_RACCORDEMENT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.GreenYellow
        Me.REPERE_RACCORDEMENT.DefaultCellStyle = DataGridViewCellStyle15
        resources.ApplyResources(Me.REPERE_RACCORDEMENT, "REPERE_RACCORDEMENT")
        Me.REPERE_RACCORDEMENT.Name = "REPERE_RACCORDEMENT"
        Me.REPERE_RACCORDEMENT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column_Nom_bornier.HeaderText = "Nom bornier"
        Me.Column_Nom_bornier.Name = "Column_Nom_bornier"
        '
        'ContextMenuStrip_depart
        '
        Me.ContextMenuStrip_depart.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip_depart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_dupliquer_amont, Me.ToolStripMenuItem_dupliquer_aval, Me.ToolStripSeparator4, Me.CopierLigneToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripMenuItem_supp, Me.ToolStripSeparator2, Me.CopierToolStripMenuItem, Me.CollerToolStripMenuItem, Me.ToolStripSeparator9, Me.SupprimerCelluleToolStripMenuItem, Me.ToolStripSeparator3, Me.CopierJeuDeBarreToolStripMenuItem, Me.CollerJeuDeBarreToolStripMenuItem})
        Me.ContextMenuStrip_depart.Name = "ContextMenuStrip_depart"
        resources.ApplyResources(Me.ContextMenuStrip_depart, "ContextMenuStrip_depart")
        '
        'ToolStripMenuItem_dupliquer_amont
        '
        Me.ToolStripMenuItem_dupliquer_amont.Name = "ToolStripMenuItem_dupliquer_amont"
        resources.ApplyResources(Me.ToolStripMenuItem_dupliquer_amont, "ToolStripMenuItem_dupliquer_amont")
        '
        'ToolStripMenuItem_dupliquer_aval
        '
        Me.ToolStripMenuItem_dupliquer_aval.Name = "ToolStripMenuItem_dupliquer_aval"
        resources.ApplyResources(Me.ToolStripMenuItem_dupliquer_aval, "ToolStripMenuItem_dupliquer_aval")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'CopierLigneToolStripMenuItem
        '
        Me.CopierLigneToolStripMenuItem.Name = "CopierLigneToolStripMenuItem"
        resources.ApplyResources(Me.CopierLigneToolStripMenuItem, "CopierLigneToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripMenuItem_supp
        '
        Me.ToolStripMenuItem_supp.Name = "ToolStripMenuItem_supp"
        resources.ApplyResources(Me.ToolStripMenuItem_supp, "ToolStripMenuItem_supp")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'CopierToolStripMenuItem
        '
        Me.CopierToolStripMenuItem.Name = "CopierToolStripMenuItem"
        resources.ApplyResources(Me.CopierToolStripMenuItem, "CopierToolStripMenuItem")
        '
        'CollerToolStripMenuItem
        '
        Me.CollerToolStripMenuItem.Name = "CollerToolStripMenuItem"
        resources.ApplyResources(Me.CollerToolStripMenuItem, "CollerToolStripMenuItem")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'SupprimerCelluleToolStripMenuItem
        '
        Me.SupprimerCelluleToolStripMenuItem.Name = "SupprimerCelluleToolStripMenuItem"
        resources.ApplyResources(Me.SupprimerCelluleToolStripMenuItem, "SupprimerCelluleToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'CopierJeuDeBarreToolStripMenuItem
        '
        Me.CopierJeuDeBarreToolStripMenuItem.Name = "CopierJeuDeBarreToolStripMenuItem"
        resources.ApplyResources(Me.CopierJeuDeBarreToolStripMenuItem, "CopierJeuDeBarreToolStripMenuItem")
        '
        'CollerJeuDeBarreToolStripMenuItem
        '
        Me.CollerJeuDeBarreToolStripMenuItem.Name = "CollerJeuDeBarreToolStripMenuItem"
        resources.ApplyResources(Me.CollerJeuDeBarreToolStripMenuItem, "CollerJeuDeBarreToolStripMenuItem")
        '
        'ToolStrip_Undo_Depart
        '
        Me.ToolStrip_Undo_Depart.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStrip_Undo_Depart.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Undo_Depart.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_Undo_Depart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.ToolStripDropDownButton6, Me.ToolStripSeparator18, Me.ToolStripDropDownButton2, Me.ToolStripSeparator6, Me.ToolStripDropDownButton1, Me.ToolStripSeparator17, Me.ToolStripButton_undo_Depart, Me.ToolStripSeparator19, Me.ToolStripButton_Exporter_Excel_schema, Me.ToolStripSeparator20, Me.ToolStripButton_imoorter_excel})
        resources.ApplyResources(Me.ToolStrip_Undo_Depart, "ToolStrip_Undo_Depart")
        Me.ToolStrip_Undo_Depart.Name = "ToolStrip_Undo_Depart"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'ToolStripDropDownButton6
        '
        Me.ToolStripDropDownButton6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_open_verif})
        Me.ToolStripDropDownButton6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripDropDownButton6, "ToolStripDropDownButton6")
        Me.ToolStripDropDownButton6.Name = "ToolStripDropDownButton6"
        '
        'ToolStripMenuItem_open_verif
        '
        Me.ToolStripMenuItem_open_verif.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStripMenuItem_open_verif.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripMenuItem_open_verif.Name = "ToolStripMenuItem_open_verif"
        resources.ApplyResources(Me.ToolStripMenuItem_open_verif, "ToolStripMenuItem_open_verif")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Descrption_Type_Verif, Me.ToolStripMenuItem_Doublon})
        Me.ToolStripDropDownButton2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripDropDownButton2, "ToolStripDropDownButton2")
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        '
        'ToolStripMenuItem_Descrption_Type_Verif
        '
        Me.ToolStripMenuItem_Descrption_Type_Verif.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStripMenuItem_Descrption_Type_Verif.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripMenuItem_Descrption_Type_Verif.Name = "ToolStripMenuItem_Descrption_Type_Verif"
        resources.ApplyResources(Me.ToolStripMenuItem_Descrption_Type_Verif, "ToolStripMenuItem_Descrption_Type_Verif")
        '
        'ToolStripMenuItem_Doublon
        '
        Me.ToolStripMenuItem_Doublon.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStripMenuItem_Doublon.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripMenuItem_Doublon.Name = "ToolStripMenuItem_Doublon"
        resources.ApplyResources(Me.ToolStripMenuItem_Doublon, "ToolStripMenuItem_Doublon")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Inserer_des_départs_types})
        Me.ToolStripDropDownButton1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripDropDownButton1, "ToolStripDropDownButton1")
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        '
        'ToolStripMenuItem_Inserer_des_départs_types
        '
        Me.ToolStripMenuItem_Inserer_des_départs_types.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStripMenuItem_Inserer_des_départs_types.Checked = True
        Me.ToolStripMenuItem_Inserer_des_départs_types.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_Inserer_des_départs_types.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripMenuItem_Inserer_des_départs_types.Name = "ToolStripMenuItem_Inserer_des_départs_types"
        resources.ApplyResources(Me.ToolStripMenuItem_Inserer_des_départs_types, "ToolStripMenuItem_Inserer_des_départs_types")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'ToolStripButton_undo_Depart
        '
        Me.ToolStripButton_undo_Depart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_undo_Depart, "ToolStripButton_undo_Depart")
        Me.ToolStripButton_undo_Depart.Name = "ToolStripButton_undo_Depart"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'ToolStripButton_Exporter_Excel_schema
        '
        Me.ToolStripButton_Exporter_Excel_schema.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripButton_Exporter_Excel_schema, "ToolStripButton_Exporter_Excel_schema")
        Me.ToolStripButton_Exporter_Excel_schema.Name = "ToolStripButton_Exporter_Excel_schema"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        resources.ApplyResources(Me.ToolStripSeparator20, "ToolStripSeparator20")
        '
        'ToolStripButton_imoorter_excel
        '
        Me.ToolStripButton_imoorter_excel.ForeColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ToolStripButton_imoorter_excel, "ToolStripButton_imoorter_excel")
        Me.ToolStripButton_imoorter_excel.Name = "ToolStripButton_imoorter_excel"
        '
        'TabPage_Reperer
        '
        Me.TabPage_Reperer.Controls.Add(Me.Panel7)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_Nomenclature)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_Mise_a_jour_bornier)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_last_indice_folio)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_MAJ_Carnet_cables)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_MAJ_Sommaire)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_Bornes_Type_2)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_nombre_folio)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_Folio_MX)
        Me.TabPage_Reperer.Controls.Add(Me.Label14)
        Me.TabPage_Reperer.Controls.Add(Me.Panel5)
        Me.TabPage_Reperer.Controls.Add(Me.Label_exemple_MX)
        Me.TabPage_Reperer.Controls.Add(Me.TextBox_Texte_MX)
        Me.TabPage_Reperer.Controls.Add(Me.Label16)
        Me.TabPage_Reperer.Controls.Add(Me.Label17)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_Folio_Contacteur)
        Me.TabPage_Reperer.Controls.Add(Me.Label4)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_Folio_Telerupt)
        Me.TabPage_Reperer.Controls.Add(Me.Label2)
        Me.TabPage_Reperer.Controls.Add(Me.Button_Valider_reperer)
        Me.TabPage_Reperer.Controls.Add(Me.Button_cocher)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_reperer_bobine_mx)
        Me.TabPage_Reperer.Controls.Add(Me.Button_decocher)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_folio_protection)
        Me.TabPage_Reperer.Controls.Add(Me.Label10)
        Me.TabPage_Reperer.Controls.Add(Me.Panel3)
        Me.TabPage_Reperer.Controls.Add(Me.Panel2)
        Me.TabPage_Reperer.Controls.Add(Me.Panel4)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_folio)
        Me.TabPage_Reperer.Controls.Add(Me.Label_exemple_contacteur)
        Me.TabPage_Reperer.Controls.Add(Me.TextBox_texte_contacteur)
        Me.TabPage_Reperer.Controls.Add(Me.Label7)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_bornes)
        Me.TabPage_Reperer.Controls.Add(Me.Label8)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_disj)
        Me.TabPage_Reperer.Controls.Add(Me.TextBox_Texte_Prot)
        Me.TabPage_Reperer.Controls.Add(Me.Label_exemple_tel)
        Me.TabPage_Reperer.Controls.Add(Me.Label1)
        Me.TabPage_Reperer.Controls.Add(Me.Label5)
        Me.TabPage_Reperer.Controls.Add(Me.Label6)
        Me.TabPage_Reperer.Controls.Add(Me.Label3)
        Me.TabPage_Reperer.Controls.Add(Me.TextBox_texte_tel)
        Me.TabPage_Reperer.Controls.Add(Me.Label_exemple_Prot)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_tel)
        Me.TabPage_Reperer.Controls.Add(Me.CheckBox_contacteur)
        resources.ApplyResources(Me.TabPage_Reperer, "TabPage_Reperer")
        Me.TabPage_Reperer.Name = "TabPage_Reperer"
        Me.TabPage_Reperer.UseVisualStyleBackColor = True
        '
        'CheckBox_Nomenclature
        '
        resources.ApplyResources(Me.CheckBox_Nomenclature, "CheckBox_Nomenclature")
        Me.CheckBox_Nomenclature.Checked = True
        Me.CheckBox_Nomenclature.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Nomenclature.Name = "CheckBox_Nomenclature"
        Me.CheckBox_Nomenclature.UseVisualStyleBackColor = True
        '
        'CheckBox_Mise_a_jour_bornier
        '
        resources.ApplyResources(Me.CheckBox_Mise_a_jour_bornier, "CheckBox_Mise_a_jour_bornier")
        Me.CheckBox_Mise_a_jour_bornier.Checked = True
        Me.CheckBox_Mise_a_jour_bornier.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Mise_a_jour_bornier.Name = "CheckBox_Mise_a_jour_bornier"
        Me.CheckBox_Mise_a_jour_bornier.UseVisualStyleBackColor = True
        '
        'CheckBox_last_indice_folio
        '
        resources.ApplyResources(Me.CheckBox_last_indice_folio, "CheckBox_last_indice_folio")
        Me.CheckBox_last_indice_folio.Name = "CheckBox_last_indice_folio"
        Me.CheckBox_last_indice_folio.UseVisualStyleBackColor = True
        '
        'CheckBox_MAJ_Carnet_cables
        '
        resources.ApplyResources(Me.CheckBox_MAJ_Carnet_cables, "CheckBox_MAJ_Carnet_cables")
        Me.CheckBox_MAJ_Carnet_cables.Checked = True
        Me.CheckBox_MAJ_Carnet_cables.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MAJ_Carnet_cables.Name = "CheckBox_MAJ_Carnet_cables"
        Me.CheckBox_MAJ_Carnet_cables.UseVisualStyleBackColor = True
        '
        'CheckBox_MAJ_Sommaire
        '
        resources.ApplyResources(Me.CheckBox_MAJ_Sommaire, "CheckBox_MAJ_Sommaire")
        Me.CheckBox_MAJ_Sommaire.Checked = True
        Me.CheckBox_MAJ_Sommaire.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MAJ_Sommaire.Name = "CheckBox_MAJ_Sommaire"
        Me.CheckBox_MAJ_Sommaire.UseVisualStyleBackColor = True
        '
        'CheckBox_Bornes_Type_2
        '
        resources.ApplyResources(Me.CheckBox_Bornes_Type_2, "CheckBox_Bornes_Type_2")
        Me.CheckBox_Bornes_Type_2.Checked = True
        Me.CheckBox_Bornes_Type_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Bornes_Type_2.Name = "CheckBox_Bornes_Type_2"
        Me.CheckBox_Bornes_Type_2.UseVisualStyleBackColor = True
        '
        'CheckBox_nombre_folio
        '
        resources.ApplyResources(Me.CheckBox_nombre_folio, "CheckBox_nombre_folio")
        Me.CheckBox_nombre_folio.Checked = True
        Me.CheckBox_nombre_folio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_nombre_folio.Name = "CheckBox_nombre_folio"
        Me.CheckBox_nombre_folio.UseVisualStyleBackColor = True
        '
        'CheckBox_Folio_MX
        '
        resources.ApplyResources(Me.CheckBox_Folio_MX, "CheckBox_Folio_MX")
        Me.CheckBox_Folio_MX.Checked = True
        Me.CheckBox_Folio_MX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Folio_MX.Name = "CheckBox_Folio_MX"
        Me.CheckBox_Folio_MX.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Panel5
        '
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Controls.Add(Me.RadioButton_Lettre_MX)
        Me.Panel5.Controls.Add(Me.RadioButton_Numero_MX)
        Me.Panel5.Name = "Panel5"
        '
        'RadioButton_Lettre_MX
        '
        resources.ApplyResources(Me.RadioButton_Lettre_MX, "RadioButton_Lettre_MX")
        Me.RadioButton_Lettre_MX.Name = "RadioButton_Lettre_MX"
        Me.RadioButton_Lettre_MX.UseVisualStyleBackColor = True
        '
        'RadioButton_Numero_MX
        '
        resources.ApplyResources(Me.RadioButton_Numero_MX, "RadioButton_Numero_MX")
        Me.RadioButton_Numero_MX.Checked = True
        Me.RadioButton_Numero_MX.Name = "RadioButton_Numero_MX"
        Me.RadioButton_Numero_MX.TabStop = True
        Me.RadioButton_Numero_MX.UseVisualStyleBackColor = True
        '
        'Label_exemple_MX
        '
        resources.ApplyResources(Me.Label_exemple_MX, "Label_exemple_MX")
        Me.Label_exemple_MX.Name = "Label_exemple_MX"
        '
        'TextBox_Texte_MX
        '
        resources.ApplyResources(Me.TextBox_Texte_MX, "TextBox_Texte_MX")
        Me.TextBox_Texte_MX.Name = "TextBox_Texte_MX"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'CheckBox_Folio_Contacteur
        '
        resources.ApplyResources(Me.CheckBox_Folio_Contacteur, "CheckBox_Folio_Contacteur")
        Me.CheckBox_Folio_Contacteur.Checked = True
        Me.CheckBox_Folio_Contacteur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Folio_Contacteur.Name = "CheckBox_Folio_Contacteur"
        Me.CheckBox_Folio_Contacteur.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'CheckBox_Folio_Telerupt
        '
        resources.ApplyResources(Me.CheckBox_Folio_Telerupt, "CheckBox_Folio_Telerupt")
        Me.CheckBox_Folio_Telerupt.Checked = True
        Me.CheckBox_Folio_Telerupt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Folio_Telerupt.Name = "CheckBox_Folio_Telerupt"
        Me.CheckBox_Folio_Telerupt.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Button_Valider_reperer
        '
        resources.ApplyResources(Me.Button_Valider_reperer, "Button_Valider_reperer")
        Me.Button_Valider_reperer.Name = "Button_Valider_reperer"
        Me.Button_Valider_reperer.UseVisualStyleBackColor = True
        '
        'Button_cocher
        '
        resources.ApplyResources(Me.Button_cocher, "Button_cocher")
        Me.Button_cocher.Name = "Button_cocher"
        Me.Button_cocher.UseVisualStyleBackColor = True
        '
        'CheckBox_reperer_bobine_mx
        '
        resources.ApplyResources(Me.CheckBox_reperer_bobine_mx, "CheckBox_reperer_bobine_mx")
        Me.CheckBox_reperer_bobine_mx.Name = "CheckBox_reperer_bobine_mx"
        Me.CheckBox_reperer_bobine_mx.UseVisualStyleBackColor = True
        '
        'Button_decocher
        '
        resources.ApplyResources(Me.Button_decocher, "Button_decocher")
        Me.Button_decocher.Name = "Button_decocher"
        Me.Button_decocher.UseVisualStyleBackColor = True
        '
        'CheckBox_folio_protection
        '
        resources.ApplyResources(Me.CheckBox_folio_protection, "CheckBox_folio_protection")
        Me.CheckBox_folio_protection.Checked = True
        Me.CheckBox_folio_protection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_folio_protection.Name = "CheckBox_folio_protection"
        Me.CheckBox_folio_protection.UseVisualStyleBackColor = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.RadioButton_lettre_Prot)
        Me.Panel3.Controls.Add(Me.RadioButton_numero_Prot)
        Me.Panel3.Name = "Panel3"
        '
        'RadioButton_lettre_Prot
        '
        resources.ApplyResources(Me.RadioButton_lettre_Prot, "RadioButton_lettre_Prot")
        Me.RadioButton_lettre_Prot.Name = "RadioButton_lettre_Prot"
        Me.RadioButton_lettre_Prot.UseVisualStyleBackColor = True
        '
        'RadioButton_numero_Prot
        '
        resources.ApplyResources(Me.RadioButton_numero_Prot, "RadioButton_numero_Prot")
        Me.RadioButton_numero_Prot.Checked = True
        Me.RadioButton_numero_Prot.Name = "RadioButton_numero_Prot"
        Me.RadioButton_numero_Prot.TabStop = True
        Me.RadioButton_numero_Prot.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.RadioButton_lettre_contacteur)
        Me.Panel2.Controls.Add(Me.RadioButton_numero_contacteur)
        Me.Panel2.Name = "Panel2"
        '
        'RadioButton_lettre_contacteur
        '
        resources.ApplyResources(Me.RadioButton_lettre_contacteur, "RadioButton_lettre_contacteur")
        Me.RadioButton_lettre_contacteur.Name = "RadioButton_lettre_contacteur"
        Me.RadioButton_lettre_contacteur.UseVisualStyleBackColor = True
        '
        'RadioButton_numero_contacteur
        '
        resources.ApplyResources(Me.RadioButton_numero_contacteur, "RadioButton_numero_contacteur")
        Me.RadioButton_numero_contacteur.Checked = True
        Me.RadioButton_numero_contacteur.Name = "RadioButton_numero_contacteur"
        Me.RadioButton_numero_contacteur.TabStop = True
        Me.RadioButton_numero_contacteur.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Controls.Add(Me.RadioButton_lettre_tel)
        Me.Panel4.Controls.Add(Me.RadioButton_numero_tel)
        Me.Panel4.Name = "Panel4"
        '
        'RadioButton_lettre_tel
        '
        resources.ApplyResources(Me.RadioButton_lettre_tel, "RadioButton_lettre_tel")
        Me.RadioButton_lettre_tel.Name = "RadioButton_lettre_tel"
        Me.RadioButton_lettre_tel.UseVisualStyleBackColor = True
        '
        'RadioButton_numero_tel
        '
        resources.ApplyResources(Me.RadioButton_numero_tel, "RadioButton_numero_tel")
        Me.RadioButton_numero_tel.Checked = True
        Me.RadioButton_numero_tel.Name = "RadioButton_numero_tel"
        Me.RadioButton_numero_tel.TabStop = True
        Me.RadioButton_numero_tel.UseVisualStyleBackColor = True
        '
        'CheckBox_folio
        '
        resources.ApplyResources(Me.CheckBox_folio, "CheckBox_folio")
        Me.CheckBox_folio.Checked = True
        Me.CheckBox_folio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_folio.Name = "CheckBox_folio"
        Me.CheckBox_folio.UseVisualStyleBackColor = True
        '
        'Label_exemple_contacteur
        '
        resources.ApplyResources(Me.Label_exemple_contacteur, "Label_exemple_contacteur")
        Me.Label_exemple_contacteur.Name = "Label_exemple_contacteur"
        '
        'TextBox_texte_contacteur
        '
        resources.ApplyResources(Me.TextBox_texte_contacteur, "TextBox_texte_contacteur")
        Me.TextBox_texte_contacteur.Name = "TextBox_texte_contacteur"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'CheckBox_bornes
        '
        resources.ApplyResources(Me.CheckBox_bornes, "CheckBox_bornes")
        Me.CheckBox_bornes.Checked = True
        Me.CheckBox_bornes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_bornes.Name = "CheckBox_bornes"
        Me.CheckBox_bornes.UseVisualStyleBackColor = True
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'CheckBox_disj
        '
        resources.ApplyResources(Me.CheckBox_disj, "CheckBox_disj")
        Me.CheckBox_disj.Checked = True
        Me.CheckBox_disj.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_disj.Name = "CheckBox_disj"
        Me.CheckBox_disj.UseVisualStyleBackColor = True
        '
        'TextBox_Texte_Prot
        '
        resources.ApplyResources(Me.TextBox_Texte_Prot, "TextBox_Texte_Prot")
        Me.TextBox_Texte_Prot.Name = "TextBox_Texte_Prot"
        '
        'Label_exemple_tel
        '
        resources.ApplyResources(Me.Label_exemple_tel, "Label_exemple_tel")
        Me.Label_exemple_tel.Name = "Label_exemple_tel"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TextBox_texte_tel
        '
        resources.ApplyResources(Me.TextBox_texte_tel, "TextBox_texte_tel")
        Me.TextBox_texte_tel.Name = "TextBox_texte_tel"
        '
        'Label_exemple_Prot
        '
        resources.ApplyResources(Me.Label_exemple_Prot, "Label_exemple_Prot")
        Me.Label_exemple_Prot.Name = "Label_exemple_Prot"
        '
        'CheckBox_tel
        '
        resources.ApplyResources(Me.CheckBox_tel, "CheckBox_tel")
        Me.CheckBox_tel.Name = "CheckBox_tel"
        Me.CheckBox_tel.UseVisualStyleBackColor = True
        '
        'CheckBox_contacteur
        '
        resources.ApplyResources(Me.CheckBox_contacteur, "CheckBox_contacteur")
        Me.CheckBox_contacteur.Name = "CheckBox_contacteur"
        Me.CheckBox_contacteur.UseVisualStyleBackColor = True
        '
        'TabPage_Outils
        '
        Me.TabPage_Outils.Controls.Add(Me.Button_type_caneco)
        Me.TabPage_Outils.Controls.Add(Me.Label26fd)
        Me.TabPage_Outils.Controls.Add(Me.Button_verif_NC)
        Me.TabPage_Outils.Controls.Add(Me.Label_100)
        Me.TabPage_Outils.Controls.Add(Me.Button_Note_de_calcul)
        Me.TabPage_Outils.Controls.Add(Me.Label31)
        Me.TabPage_Outils.Controls.Add(Me.Label27)
        Me.TabPage_Outils.Controls.Add(Me.Label15)
        Me.TabPage_Outils.Controls.Add(Me.Button_Creation_carnet_cable)
        Me.TabPage_Outils.Controls.Add(Me.Button_creation_presentation)
        resources.ApplyResources(Me.TabPage_Outils, "TabPage_Outils")
        Me.TabPage_Outils.Name = "TabPage_Outils"
        Me.TabPage_Outils.UseVisualStyleBackColor = True
        '
        'Button_type_caneco
        '
        resources.ApplyResources(Me.Button_type_caneco, "Button_type_caneco")
        Me.Button_type_caneco.Name = "Button_type_caneco"
        Me.Button_type_caneco.UseVisualStyleBackColor = True
        '
        'Label26fd
        '
        resources.ApplyResources(Me.Label26fd, "Label26fd")
        Me.Label26fd.Name = "Label26fd"
        '
        'Button_verif_NC
        '
        resources.ApplyResources(Me.Button_verif_NC, "Button_verif_NC")
        Me.Button_verif_NC.Name = "Button_verif_NC"
        Me.Button_verif_NC.UseVisualStyleBackColor = True
        '
        'Label_100
        '
        resources.ApplyResources(Me.Label_100, "Label_100")
        Me.Label_100.Name = "Label_100"
        '
        'Button_Note_de_calcul
        '
        resources.ApplyResources(Me.Button_Note_de_calcul, "Button_Note_de_calcul")
        Me.Button_Note_de_calcul.Name = "Button_Note_de_calcul"
        Me.Button_Note_de_calcul.UseVisualStyleBackColor = True
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Button_Creation_carnet_cable
        '
        resources.ApplyResources(Me.Button_Creation_carnet_cable, "Button_Creation_carnet_cable")
        Me.Button_Creation_carnet_cable.Name = "Button_Creation_carnet_cable"
        Me.Button_Creation_carnet_cable.UseVisualStyleBackColor = True
        '
        'Button_creation_presentation
        '
        resources.ApplyResources(Me.Button_creation_presentation, "Button_creation_presentation")
        Me.Button_creation_presentation.Name = "Button_creation_presentation"
        Me.Button_creation_presentation.UseVisualStyleBackColor = True
        '
        'TabPage_Aide
        '
        resources.ApplyResources(Me.TabPage_Aide, "TabPage_Aide")
        Me.TabPage_Aide.Controls.Add(Me.Button16)
        Me.TabPage_Aide.Controls.Add(Me.Button15)
        Me.TabPage_Aide.Controls.Add(Me.Button14)
        Me.TabPage_Aide.Controls.Add(Me.Button13)
        Me.TabPage_Aide.Controls.Add(Me.Button12)
        Me.TabPage_Aide.Controls.Add(Me.Button11)
        Me.TabPage_Aide.Controls.Add(Me.Button10)
        Me.TabPage_Aide.Controls.Add(Me.Button9)
        Me.TabPage_Aide.Controls.Add(Me.Button8)
        Me.TabPage_Aide.Controls.Add(Me.Button7)
        Me.TabPage_Aide.Controls.Add(Me.Button5)
        Me.TabPage_Aide.Controls.Add(Me.Button4)
        Me.TabPage_Aide.Controls.Add(Me.Button6)
        Me.TabPage_Aide.Controls.Add(Me.Label500)
        Me.TabPage_Aide.Controls.Add(Me.Label80)
        Me.TabPage_Aide.Controls.Add(Me.Label70)
        Me.TabPage_Aide.Controls.Add(Me.TextBox_Email)
        Me.TabPage_Aide.Controls.Add(Me.TextBox_Key)
        Me.TabPage_Aide.Controls.Add(Me.Label_mon_compte)
        Me.TabPage_Aide.Controls.Add(Me.LinkLabel_Creation_compte_utilisateur)
        Me.TabPage_Aide.Controls.Add(Me.Button_copier)
        Me.TabPage_Aide.Controls.Add(Me.Label_Texte_Mail)
        Me.TabPage_Aide.Controls.Add(Me.Label_Clé_logiciel)
        Me.TabPage_Aide.Name = "TabPage_Aide"
        Me.TabPage_Aide.UseVisualStyleBackColor = True
        '
        'Button16
        '
        resources.ApplyResources(Me.Button16, "Button16")
        Me.Button16.Name = "Button16"
        Me.Button16.Tag = "https://www.tutoriels-cao.example/formation-412-importer-nouveaux-blocs-base-de-donnees-mise-a-jour-logiciel/"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        resources.ApplyResources(Me.Button15, "Button15")
        Me.Button15.Name = "Button15"
        Me.Button15.Tag = "https://www.tutoriels-cao.example/formation-411-ouvrir-nouveau-schema-electrique/"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button14
        '
        resources.ApplyResources(Me.Button14, "Button14")
        Me.Button14.Name = "Button14"
        Me.Button14.Tag = "https://www.tutoriels-cao.example/formation-410-creer-carnet-de-cables-excel/"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        resources.ApplyResources(Me.Button13, "Button13")
        Me.Button13.Name = "Button13"
        Me.Button13.Tag = "https://www.tutoriels-cao.example/formation-409-creer-note-de-calcul-importer-caneco/"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button12
        '
        resources.ApplyResources(Me.Button12, "Button12")
        Me.Button12.Name = "Button12"
        Me.Button12.Tag = "https://www.tutoriels-cao.example/formation-408-creer-presentations-imprimer-pdf/"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        resources.ApplyResources(Me.Button11, "Button11")
        Me.Button11.Name = "Button11"
        Me.Button11.Tag = "https://www.tutoriels-cao.example/formation-406-importer-cables-plan-dimplantation-glisser-deposer/"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        resources.ApplyResources(Me.Button10, "Button10")
        Me.Button10.Name = "Button10"
        Me.Button10.Tag = "https://www.tutoriels-cao.example/formation-405-dupliquer-elements/"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        resources.ApplyResources(Me.Button9, "Button9")
        Me.Button9.Name = "Button9"
        Me.Button9.Tag = "https://www.tutoriels-cao.example/formation-407-reperer-schema-electrique/"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.Name = "Button8"
        Me.Button8.Tag = "https://www.tutoriels-cao.example/formation-404-inserer-jeu-de-barres/"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        Me.Button7.Tag = "https://www.tutoriels-cao.example/formation-403-inserer-disjoncteur/"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.Tag = "https://www.tutoriels-cao.example/formation-402-modifier-cartouches/"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.Tag = "https://www.tutoriels-cao.example/formation-401-inserer-folios/"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.Tag = "https://www.tutoriels-cao.example/formation-400-creer-nouveau-schema-electrique/"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label500
        '
        resources.ApplyResources(Me.Label500, "Label500")
        Me.Label500.ForeColor = System.Drawing.Color.Black
        Me.Label500.Name = "Label500"
        '
        'Label80
        '
        resources.ApplyResources(Me.Label80, "Label80")
        Me.Label80.Name = "Label80"
        '
        'Label70
        '
        resources.ApplyResources(Me.Label70, "Label70")
        Me.Label70.ForeColor = System.Drawing.Color.Black
        Me.Label70.Name = "Label70"
        '
        'TextBox_Email
        '
        resources.ApplyResources(Me.TextBox_Email, "TextBox_Email")
        Me.TextBox_Email.Name = "TextBox_Email"
        '
        'TextBox_Key
        '
        resources.ApplyResources(Me.TextBox_Key, "TextBox_Key")
        Me.TextBox_Key.Name = "TextBox_Key"
        '
        'Label_mon_compte
        '
        resources.ApplyResources(Me.Label_mon_compte, "Label_mon_compte")
        Me.Label_mon_compte.ForeColor = System.Drawing.Color.Black
        Me.Label_mon_compte.Name = "Label_mon_compte"
        '
        'LinkLabel_Creation_compte_utilisateur
        '
        resources.ApplyResources(Me.LinkLabel_Creation_compte_utilisateur, "LinkLabel_Creation_compte_utilisateur")
        Me.LinkLabel_Creation_compte_utilisateur.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel_Creation_compte_utilisateur.Name = "LinkLabel_Creation_compte_utilisateur"
        Me.LinkLabel_Creation_compte_utilisateur.TabStop = True
        '
        'Button_copier
        '
        resources.ApplyResources(Me.Button_copier, "Button_copier")
        Me.Button_copier.ForeColor = System.Drawing.Color.Black
        Me.Button_copier.Name = "Button_copier"
        Me.Button_copier.UseVisualStyleBackColor = True
        '
        'Label_Texte_Mail
        '
        resources.ApplyResources(Me.Label_Texte_Mail, "Label_Texte_Mail")
        Me.Label_Texte_Mail.ForeColor = System.Drawing.Color.Black
        Me.Label_Texte_Mail.Name = "Label_Texte_Mail"
        '
        'Label_Clé_logiciel
        '
        resources.ApplyResources(Me.Label_Clé_logiciel, "Label_Clé_logiciel")
        Me.Label_Clé_logiciel.ForeColor = System.Drawing.Color.Black
        Me.Label_Clé_logiciel.Name = "Label_Clé_logiciel"
        '
        'ToolStrip_Icones
        '
        Me.ToolStrip_Icones.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ToolStrip_Icones.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_Icones.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_close_dwg, Me.NouveauToolStripButton, Me.OuvrirToolStripButton, Me.EnregistrerToolStripButton, Me.ImprimerToolStripButton, Me.ToolStripSeparator8, Me.ToolStripButton, Me.ToolStripSeparator10, Me.ToolStripButton_conception_auto})
        resources.ApplyResources(Me.ToolStrip_Icones, "ToolStrip_Icones")
        Me.ToolStrip_Icones.Name = "ToolStrip_Icones"
        '
        'ToolStripButton_close_dwg
        '
        Me.ToolStripButton_close_dwg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_close_dwg, "ToolStripButton_close_dwg")
        Me.ToolStripButton_close_dwg.Name = "ToolStripButton_close_dwg"
        Me.ToolStripButton_close_dwg.Tag = "Fermer DWG en cours"
        '
        'NouveauToolStripButton
        '
        Me.NouveauToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.NouveauToolStripButton, "NouveauToolStripButton")
        Me.NouveauToolStripButton.Name = "NouveauToolStripButton"
        '
        'OuvrirToolStripButton
        '
        Me.OuvrirToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.OuvrirToolStripButton, "OuvrirToolStripButton")
        Me.OuvrirToolStripButton.Name = "OuvrirToolStripButton"
        Me.OuvrirToolStripButton.Tag = "Ouvrir fichier"
        '
        'EnregistrerToolStripButton
        '
        Me.EnregistrerToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.EnregistrerToolStripButton, "EnregistrerToolStripButton")
        Me.EnregistrerToolStripButton.Name = "EnregistrerToolStripButton"
        Me.EnregistrerToolStripButton.Tag = "Enregistrer fichier"
        '
        'ImprimerToolStripButton
        '
        Me.ImprimerToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ImprimerToolStripButton, "ImprimerToolStripButton")
        Me.ImprimerToolStripButton.Name = "ImprimerToolStripButton"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'ToolStripButton
        '
        Me.ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton, "ToolStripButton")
        Me.ToolStripButton.Name = "ToolStripButton"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'ToolStripButton_conception_auto
        '
        Me.ToolStripButton_conception_auto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_conception_auto, "ToolStripButton_conception_auto")
        Me.ToolStripButton_conception_auto.Name = "ToolStripButton_conception_auto"
        '
        'ToolStrip_Texte_haut
        '
        Me.ToolStrip_Texte_haut.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ToolStrip_Texte_haut.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Texte_haut.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_Texte_haut.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton_fichier, Me.ToolStripDropDownButton11, Me.ToolStripDropDownButton3})
        resources.ApplyResources(Me.ToolStrip_Texte_haut, "ToolStrip_Texte_haut")
        Me.ToolStrip_Texte_haut.Name = "ToolStrip_Texte_haut"
        Me.ToolStrip_Texte_haut.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'ToolStripDropDownButton_fichier
        '
        Me.ToolStripDropDownButton_fichier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton_fichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OuvrirToolStripMenuItem, Me.NouveauToolStripMenuItem, Me.ToolStripSeparator11, Me.EnregistrerToolStripMenuItem1, Me.EnregistrerSousToolStripMenuItem, Me.ToolStripSeparator12, Me.ImpressionToolStripMenuItem, Me.ToolStripSeparator15, Me.OutilsToolStripMenuItem, Me.ToolStripSeparator14, Me.QuitterToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton_fichier, "ToolStripDropDownButton_fichier")
        Me.ToolStripDropDownButton_fichier.Name = "ToolStripDropDownButton_fichier"
        '
        'OuvrirToolStripMenuItem
        '
        Me.OuvrirToolStripMenuItem.Name = "OuvrirToolStripMenuItem"
        resources.ApplyResources(Me.OuvrirToolStripMenuItem, "OuvrirToolStripMenuItem")
        '
        'NouveauToolStripMenuItem
        '
        Me.NouveauToolStripMenuItem.Name = "NouveauToolStripMenuItem"
        resources.ApplyResources(Me.NouveauToolStripMenuItem, "NouveauToolStripMenuItem")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'EnregistrerToolStripMenuItem1
        '
        Me.EnregistrerToolStripMenuItem1.Name = "EnregistrerToolStripMenuItem1"
        resources.ApplyResources(Me.EnregistrerToolStripMenuItem1, "EnregistrerToolStripMenuItem1")
        '
        'EnregistrerSousToolStripMenuItem
        '
        Me.EnregistrerSousToolStripMenuItem.Name = "EnregistrerSousToolStripMenuItem"
        resources.ApplyResources(Me.EnregistrerSousToolStripMenuItem, "EnregistrerSousToolStripMenuItem")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'ImpressionToolStripMenuItem
        '
        Me.ImpressionToolStripMenuItem.Name = "ImpressionToolStripMenuItem"
        resources.ApplyResources(Me.ImpressionToolStripMenuItem, "ImpressionToolStripMenuItem")
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'OutilsToolStripMenuItem
        '
        Me.OutilsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimerPlusieursSchémasToolStripMenuItem})
        Me.OutilsToolStripMenuItem.Name = "OutilsToolStripMenuItem"
        resources.ApplyResources(Me.OutilsToolStripMenuItem, "OutilsToolStripMenuItem")
        '
        'ImprimerPlusieursSchémasToolStripMenuItem
        '
        Me.ImprimerPlusieursSchémasToolStripMenuItem.Name = "ImprimerPlusieursSchémasToolStripMenuItem"
        resources.ApplyResources(Me.ImprimerPlusieursSchémasToolStripMenuItem, "ImprimerPlusieursSchémasToolStripMenuItem")
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'QuitterToolStripMenuItem
        '
        Me.QuitterToolStripMenuItem.Name = "QuitterToolStripMenuItem"
        resources.ApplyResources(Me.QuitterToolStripMenuItem, "QuitterToolStripMenuItem")
        '
        'ToolStripDropDownButton11
        '
        Me.ToolStripDropDownButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SchémaElectriqueToolStripMenuItem, Me.LangueToolStripMenuItem, Me.UnifilaireOuMultifilaireToolStripMenuItem1})
        resources.ApplyResources(Me.ToolStripDropDownButton11, "ToolStripDropDownButton11")
        Me.ToolStripDropDownButton11.Name = "ToolStripDropDownButton11"
        '
        'SchémaElectriqueToolStripMenuItem
        '
        Me.SchémaElectriqueToolStripMenuItem.Name = "SchémaElectriqueToolStripMenuItem"
        resources.ApplyResources(Me.SchémaElectriqueToolStripMenuItem, "SchémaElectriqueToolStripMenuItem")
        '
        'LangueToolStripMenuItem
        '
        Me.LangueToolStripMenuItem.Name = "LangueToolStripMenuItem"
        resources.ApplyResources(Me.LangueToolStripMenuItem, "LangueToolStripMenuItem")
        '
        'UnifilaireOuMultifilaireToolStripMenuItem1
        '
        Me.UnifilaireOuMultifilaireToolStripMenuItem1.Name = "UnifilaireOuMultifilaireToolStripMenuItem1"
        resources.ApplyResources(Me.UnifilaireOuMultifilaireToolStripMenuItem1, "UnifilaireOuMultifilaireToolStripMenuItem1")
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AideToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton3, "ToolStripDropDownButton3")
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        '
        'AideToolStripMenuItem
        '
        Me.AideToolStripMenuItem.Name = "AideToolStripMenuItem"
        resources.ApplyResources(Me.AideToolStripMenuItem, "AideToolStripMenuItem")
        '
        'Timer_USB
        '
        Me.Timer_USB.Interval = 100000
        '
        'BottomToolStripPanel
        '
        resources.ApplyResources(Me.BottomToolStripPanel, "BottomToolStripPanel")
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'TopToolStripPanel
        '
        resources.ApplyResources(Me.TopToolStripPanel, "TopToolStripPanel")
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'RightToolStripPanel
        '
        resources.ApplyResources(Me.RightToolStripPanel, "RightToolStripPanel")
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'LeftToolStripPanel
        '
        resources.ApplyResources(Me.LeftToolStripPanel, "LeftToolStripPanel")
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'ContentPanel
        '
        resources.ApplyResources(Me.ContentPanel, "ContentPanel")
        '
        'SaveFileDialog_Excel_XLSX
        '
        resources.ApplyResources(Me.SaveFileDialog_Excel_XLSX, "SaveFileDialog_Excel_XLSX")
        '
        'OpenFileDialog_Excel_XLSX
        '
        resources.ApplyResources(Me.OpenFileDialog_Excel_XLSX, "OpenFileDialog_Excel_XLSX")
        '
        'OpenFileDialog_JPG
        '
        resources.ApplyResources(Me.OpenFileDialog_JPG, "OpenFileDialog_JPG")
        '
        'OpenFileDialog_Acces
        '
        resources.ApplyResources(Me.OpenFileDialog_Acces, "OpenFileDialog_Acces")
        Me.OpenFileDialog_Acces.Multiselect = True
        '
        'Panel7
        '
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Controls.Add(Me.RadioButton_ne_pas_reperer_plus_moins_baes)
        Me.Panel7.Controls.Add(Me.RadioButton_reperer_plus_moins_baes)
        Me.Panel7.Name = "Panel7"
        '
        'RadioButton_reperer_plus_moins_baes
        '
        resources.ApplyResources(Me.RadioButton_reperer_plus_moins_baes, "RadioButton_reperer_plus_moins_baes")
        Me.RadioButton_reperer_plus_moins_baes.Checked = True
        Me.RadioButton_reperer_plus_moins_baes.Name = "RadioButton_reperer_plus_moins_baes"
        Me.RadioButton_reperer_plus_moins_baes.TabStop = True
        Me.RadioButton_reperer_plus_moins_baes.UseVisualStyleBackColor = True
        '
        'RadioButton_ne_pas_reperer_plus_moins_baes
        '
        resources.ApplyResources(Me.RadioButton_ne_pas_reperer_plus_moins_baes, "RadioButton_ne_pas_reperer_plus_moins_baes")
        Me.RadioButton_ne_pas_reperer_plus_moins_baes.Name = "RadioButton_ne_pas_reperer_plus_moins_baes"
        Me.RadioButton_ne_pas_reperer_plus_moins_baes.UseVisualStyleBackColor = True
        '
        '$this
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip_Icones)
        Me.Controls.Add(Me.ToolStrip_Texte_haut)
        Me.Name = "Form_Schema_Elec"
        Me.ContextMenuStrip_nomenclature.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip_Présentations.ResumeLayout(False)
        Me.StatusStrip_Présentations.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl_Schema.ResumeLayout(False)
        Me.TabPage_Les_Folios.ResumeLayout(False)
        Me.TabPage_Les_Folios.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.ContextMenuStrip_treeview.ResumeLayout(False)
        Me.ToolStrip_Ajout_Folio.ResumeLayout(False)
        Me.ToolStrip_Ajout_Folio.PerformLayout()
        Me.TabPage_Cartouche.ResumeLayout(False)
        Me.TabPage_Cartouche.PerformLayout()
        CType(Me.PictureBox_logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_info.ResumeLayout(False)
        Me.TabPage_info.PerformLayout()
        Me.TabPage_Indice.ResumeLayout(False)
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Indice.ResumeLayout(False)
        Me.TabPage_Départs.ResumeLayout(False)
        Me.TabPage_Départs.PerformLayout()
        CType(Me.DataGridView_Départs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_depart.ResumeLayout(False)
        Me.ToolStrip_Undo_Depart.ResumeLayout(False)
        Me.ToolStrip_Undo_Depart.PerformLayout()
        Me.TabPage_Reperer.ResumeLayout(False)
        Me.TabPage_Reperer.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage_Outils.ResumeLayout(False)
        Me.TabPage_Outils.PerformLayout()
        Me.TabPage_Aide.ResumeLayout(False)
        Me.TabPage_Aide.PerformLayout()
        Me.ToolStrip_Icones.ResumeLayout(False)
        Me.ToolStrip_Icones.PerformLayout()
        Me.ToolStrip_Texte_haut.ResumeLayout(False)
        Me.ToolStrip_Texte_haut.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
