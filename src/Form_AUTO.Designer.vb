Partial Class Form_AUTO
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_AUTO))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl_Etape_gen = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TextBox_nom_societe = New System.Windows.Forms.TextBox()
        Me.TextBox_Adresse = New System.Windows.Forms.TextBox()
        Me.TextBox_Code_postal_et_ville = New System.Windows.Forms.TextBox()
        Me.TextBox_Contact = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TextBox_IK2 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox_IK1 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox_approuvé_par = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox_verifier_par = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_Dessine_par = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox_numero_affaire = New System.Windows.Forms.TextBox()
        Me.TextBox_nom_client = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox_titre_affaire = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox_titre_plan = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox_numero_plan = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBox_depuis = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox_inter_type = New System.Windows.Forms.ComboBox()
        Me.ComboBox_regime_neutre = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox_inter_calibre = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CheckBox_telecommande_BAES = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Parafoudre = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Aux_2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Auxiliaire_1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_AU = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Voyant = New System.Windows.Forms.CheckBox()
        Me.CheckBox_centrale_de_mesure = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button_supprimer = New System.Windows.Forms.Button()
        Me.Button_Ajouter = New System.Windows.Forms.Button()
        Me.ListBox_compteurs = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridView_Départs = New System.Windows.Forms.DataGridView()
        Me.Column_JDB_du_depart = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.NOM_DEPART = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DESCRIPTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_CABLE = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.CABLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PUISSANCE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LONGUEUR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COMMENTAIRE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Protection = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.INTENSITE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DIFFERENTIEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Aval = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_ACCESSOIRE_PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_Ordre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip_Départs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DéplacerVersTableauBAESToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_undo_datagridview = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_ATTRIBUTS_UP = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ATTRIBUTS_DOWN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_effacer_tableau_depart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_ATTRIBUTS_Exporter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_ATTRIBUTS_Importer_Excel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.RechercherRemplacerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerLesDoublonsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Tailes_colonne_depart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_undo_datagridview = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_ia_saisie_auto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_UP_JDB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Down_JDB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_undo_protection = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_cocher_lensemble_des_departs = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Clear_Tableau = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_taille_colonne = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_trier_comme_le_logiciel = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView_Protection = New System.Windows.Forms.DataGridView()
        Me.Column_Check_affichage = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column_Position = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column_Nom_JDB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_compteurs = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_type_protection = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_JDB_protection = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_calibre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Différentiel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Accessoire = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_Contacteur = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_Nbr_depart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage_BAES = New System.Windows.Forms.TabPage()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_UP_BAES = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Down_BAES = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_undo_BAES = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Clear_BAES = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_taille_colonne_BAES = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView_BAES = New System.Windows.Forms.DataGridView()
        Me.Column_BAES_Nom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_BAES_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_BAES_Type_cable = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_BAES_Cable = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_BAES_ECL = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CheckBox_repere_cable_egal_repere_disjoncteur = New System.Windows.Forms.CheckBox()
        Me.CheckBox_bilan_puissance = New System.Windows.Forms.CheckBox()
        Me.CheckBox_crrer_etiquettes = New System.Windows.Forms.CheckBox()
        Me.CheckBox_open_DWG = New System.Windows.Forms.CheckBox()
        Me.CheckBox_creer_fichier_caneco = New System.Windows.Forms.CheckBox()
        Me.CheckBox_creer_carnet_cable = New System.Windows.Forms.CheckBox()
        Me.CheckBox_imprimer_elec = New System.Windows.Forms.CheckBox()
        Me.CheckBox_schema_elec = New System.Windows.Forms.CheckBox()
        Me.Button_Générer = New System.Windows.Forms.Button()
        Me.OpenFileDialog_DRANERO = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog_DRANERO = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OuvrirToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.EnregistrerToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_close_dwg = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_afficher_carnet_cables = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.SaveFileDialog_Excel_XLSX = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog_Excel_XLSX = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.Outils = New System.Windows.Forms.ToolStripMenuItem()
        Me.MajGENERALToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl_Etape_gen.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView_Départs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Départs.SuspendLayout()
        Me.ToolStrip_undo_datagridview.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        CType(Me.DataGridView_Protection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_BAES.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView_BAES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl_Etape_gen
        '
        resources.ApplyResources(Me.TabControl_Etape_gen, "TabControl_Etape_gen")
        Me.TabControl_Etape_gen.Controls.Add(Me.TabPage1)
        Me.TabControl_Etape_gen.Controls.Add(Me.TabPage2)
        Me.TabControl_Etape_gen.Controls.Add(Me.TabPage_BAES)
        Me.TabControl_Etape_gen.Controls.Add(Me.TabPage4)
        Me.TabControl_Etape_gen.Name = "TabControl_Etape_gen"
        Me.TabControl_Etape_gen.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.Panel6)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.TextBox_nom_societe)
        Me.Panel6.Controls.Add(Me.TextBox_Adresse)
        Me.Panel6.Controls.Add(Me.TextBox_Code_postal_et_ville)
        Me.Panel6.Controls.Add(Me.TextBox_Contact)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.Label28)
        Me.Panel6.Controls.Add(Me.Label29)
        Me.Panel6.Controls.Add(Me.Label30)
        Me.Panel6.Controls.Add(Me.Label16)
        Me.Panel6.Name = "Panel6"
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
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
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
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.TextBox_IK2)
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.TextBox_IK1)
        Me.Panel3.Controls.Add(Me.Label32)
        Me.Panel3.Controls.Add(Me.TextBox_approuvé_par)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.TextBox_verifier_par)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.TextBox_Dessine_par)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.TextBox_numero_affaire)
        Me.Panel3.Controls.Add(Me.TextBox_nom_client)
        Me.Panel3.Controls.Add(Me.Label25)
        Me.Panel3.Controls.Add(Me.TextBox_titre_affaire)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Controls.Add(Me.TextBox_titre_plan)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.TextBox_numero_plan)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Name = "Panel3"
        '
        'TextBox_IK2
        '
        resources.ApplyResources(Me.TextBox_IK2, "TextBox_IK2")
        Me.TextBox_IK2.Name = "TextBox_IK2"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'TextBox_IK1
        '
        resources.ApplyResources(Me.TextBox_IK1, "TextBox_IK1")
        Me.TextBox_IK1.Name = "TextBox_IK1"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'TextBox_approuvé_par
        '
        resources.ApplyResources(Me.TextBox_approuvé_par, "TextBox_approuvé_par")
        Me.TextBox_approuvé_par.Name = "TextBox_approuvé_par"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'TextBox_verifier_par
        '
        resources.ApplyResources(Me.TextBox_verifier_par, "TextBox_verifier_par")
        Me.TextBox_verifier_par.Name = "TextBox_verifier_par"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TextBox_Dessine_par
        '
        resources.ApplyResources(Me.TextBox_Dessine_par, "TextBox_Dessine_par")
        Me.TextBox_Dessine_par.Name = "TextBox_Dessine_par"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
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
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'TextBox_titre_affaire
        '
        resources.ApplyResources(Me.TextBox_titre_affaire, "TextBox_titre_affaire")
        Me.TextBox_titre_affaire.Name = "TextBox_titre_affaire"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'TextBox_titre_plan
        '
        resources.ApplyResources(Me.TextBox_titre_plan, "TextBox_titre_plan")
        Me.TextBox_titre_plan.Name = "TextBox_titre_plan"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'TextBox_numero_plan
        '
        resources.ApplyResources(Me.TextBox_numero_plan, "TextBox_numero_plan")
        Me.TextBox_numero_plan.Name = "TextBox_numero_plan"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TextBox_depuis)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.ComboBox_inter_type)
        Me.Panel2.Controls.Add(Me.ComboBox_regime_neutre)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.TextBox_inter_calibre)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Name = "Panel2"
        '
        'TextBox_depuis
        '
        resources.ApplyResources(Me.TextBox_depuis, "TextBox_depuis")
        Me.TextBox_depuis.Name = "TextBox_depuis"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ComboBox_inter_type
        '
        Me.ComboBox_inter_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_inter_type.FormattingEnabled = True
        Me.ComboBox_inter_type.Items.AddRange(New Object() {resources.GetString("ComboBox_inter_type.Items"), resources.GetString("ComboBox_inter_type.Items1"), resources.GetString("ComboBox_inter_type.Items2")})
        resources.ApplyResources(Me.ComboBox_inter_type, "ComboBox_inter_type")
        Me.ComboBox_inter_type.Name = "ComboBox_inter_type"
        '
        'ComboBox_regime_neutre
        '
        Me.ComboBox_regime_neutre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_regime_neutre.FormattingEnabled = True
        Me.ComboBox_regime_neutre.Items.AddRange(New Object() {resources.GetString("ComboBox_regime_neutre.Items"), resources.GetString("ComboBox_regime_neutre.Items1"), resources.GetString("ComboBox_regime_neutre.Items2"), resources.GetString("ComboBox_regime_neutre.Items3")})
        resources.ApplyResources(Me.ComboBox_regime_neutre, "ComboBox_regime_neutre")
        Me.ComboBox_regime_neutre.Name = "ComboBox_regime_neutre"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'TextBox_inter_calibre
        '
        resources.ApplyResources(Me.TextBox_inter_calibre, "TextBox_inter_calibre")
        Me.TextBox_inter_calibre.Name = "TextBox_inter_calibre"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CheckBox_telecommande_BAES)
        Me.Panel1.Controls.Add(Me.CheckBox_Parafoudre)
        Me.Panel1.Controls.Add(Me.CheckBox_Aux_2)
        Me.Panel1.Controls.Add(Me.CheckBox_Auxiliaire_1)
        Me.Panel1.Controls.Add(Me.CheckBox_AU)
        Me.Panel1.Controls.Add(Me.CheckBox_Voyant)
        Me.Panel1.Controls.Add(Me.CheckBox_centrale_de_mesure)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Name = "Panel1"
        '
        'CheckBox_telecommande_BAES
        '
        resources.ApplyResources(Me.CheckBox_telecommande_BAES, "CheckBox_telecommande_BAES")
        Me.CheckBox_telecommande_BAES.Name = "CheckBox_telecommande_BAES"
        Me.CheckBox_telecommande_BAES.UseVisualStyleBackColor = True
        '
        'CheckBox_Parafoudre
        '
        resources.ApplyResources(Me.CheckBox_Parafoudre, "CheckBox_Parafoudre")
        Me.CheckBox_Parafoudre.Name = "CheckBox_Parafoudre"
        Me.CheckBox_Parafoudre.UseVisualStyleBackColor = True
        '
        'CheckBox_Aux_2
        '
        resources.ApplyResources(Me.CheckBox_Aux_2, "CheckBox_Aux_2")
        Me.CheckBox_Aux_2.Name = "CheckBox_Aux_2"
        Me.CheckBox_Aux_2.UseVisualStyleBackColor = True
        '
        'CheckBox_Auxiliaire_1
        '
        resources.ApplyResources(Me.CheckBox_Auxiliaire_1, "CheckBox_Auxiliaire_1")
        Me.CheckBox_Auxiliaire_1.Checked = True
        Me.CheckBox_Auxiliaire_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Auxiliaire_1.Name = "CheckBox_Auxiliaire_1"
        Me.CheckBox_Auxiliaire_1.UseVisualStyleBackColor = True
        '
        'CheckBox_AU
        '
        resources.ApplyResources(Me.CheckBox_AU, "CheckBox_AU")
        Me.CheckBox_AU.Checked = True
        Me.CheckBox_AU.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_AU.Name = "CheckBox_AU"
        Me.CheckBox_AU.UseVisualStyleBackColor = True
        '
        'CheckBox_Voyant
        '
        resources.ApplyResources(Me.CheckBox_Voyant, "CheckBox_Voyant")
        Me.CheckBox_Voyant.Name = "CheckBox_Voyant"
        Me.CheckBox_Voyant.UseVisualStyleBackColor = True
        '
        'CheckBox_centrale_de_mesure
        '
        resources.ApplyResources(Me.CheckBox_centrale_de_mesure, "CheckBox_centrale_de_mesure")
        Me.CheckBox_centrale_de_mesure.Name = "CheckBox_centrale_de_mesure"
        Me.CheckBox_centrale_de_mesure.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Button_supprimer)
        Me.Panel4.Controls.Add(Me.Button_Ajouter)
        Me.Panel4.Controls.Add(Me.ListBox_compteurs)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Name = "Panel4"
        '
        'Button_supprimer
        '
        resources.ApplyResources(Me.Button_supprimer, "Button_supprimer")
        Me.Button_supprimer.Name = "Button_supprimer"
        Me.Button_supprimer.UseVisualStyleBackColor = True
        '
        'Button_Ajouter
        '
        resources.ApplyResources(Me.Button_Ajouter, "Button_Ajouter")
        Me.Button_Ajouter.Name = "Button_Ajouter"
        Me.Button_Ajouter.UseVisualStyleBackColor = True
        '
        'ListBox_compteurs
        '
        Me.ListBox_compteurs.FormattingEnabled = True
        Me.ListBox_compteurs.Items.AddRange(New Object() {resources.GetString("ListBox_compteurs.Items"), resources.GetString("ListBox_compteurs.Items1"), resources.GetString("ListBox_compteurs.Items2")})
        resources.ApplyResources(Me.ListBox_compteurs, "ListBox_compteurs")
        Me.ListBox_compteurs.Name = "ListBox_compteurs"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage2.Controls.Add(Me.DataGridView_Départs)
        Me.TabPage2.Controls.Add(Me.ToolStrip_undo_datagridview)
        Me.TabPage2.Controls.Add(Me.ToolStrip4)
        Me.TabPage2.Controls.Add(Me.DataGridView_Protection)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'DataGridView_Départs
        '
        Me.DataGridView_Départs.AllowDrop = True
        Me.DataGridView_Départs.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DataGridView_Départs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridView_Départs, "DataGridView_Départs")
        Me.DataGridView_Départs.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Départs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView_Départs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Départs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_JDB_du_depart, Me.NOM_DEPART, Me.DESCRIPTION, Me.TYPE_CABLE, Me.CABLE, Me.PUISSANCE, Me.LONGUEUR, Me.COMMENTAIRE, Me.TYPE_PROTECTION, Me.Protection, Me.INTENSITE, Me.DIFFERENTIEL, Me.Column_Aval, Me.Column_ACCESSOIRE_PROTECTION, Me.Column_Ordre})
        Me.DataGridView_Départs.ContextMenuStrip = Me.ContextMenuStrip_Départs
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Départs.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView_Départs.Name = "DataGridView_Départs"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Départs.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        '
        'Column_JDB_du_depart
        '
        Me.Column_JDB_du_depart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_JDB_du_depart.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_JDB_du_depart.DisplayStyleForCurrentCellOnly = True
        Me.Column_JDB_du_depart.FillWeight = 300.0!
        Me.Column_JDB_du_depart.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_JDB_du_depart, "Column_JDB_du_depart")
        Me.Column_JDB_du_depart.Items.AddRange(New Object() {"AMONT GENERAL", "JDB GENERAL", "(FOLIOS RELAYAGE)"})
        Me.Column_JDB_du_depart.Name = "Column_JDB_du_depart"
        Me.Column_JDB_du_depart.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column_JDB_du_depart.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'NOM_DEPART
        '
        Me.NOM_DEPART.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.GreenYellow
        Me.NOM_DEPART.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.NOM_DEPART, "NOM_DEPART")
        Me.NOM_DEPART.MaxInputLength = 100
        Me.NOM_DEPART.Name = "NOM_DEPART"
        '
        'DESCRIPTION
        '
        Me.DESCRIPTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.GreenYellow
        Me.DESCRIPTION.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.DESCRIPTION, "DESCRIPTION")
        Me.DESCRIPTION.MaxInputLength = 100
        Me.DESCRIPTION.Name = "DESCRIPTION"
        '
        'TYPE_CABLE
        '
        Me.TYPE_CABLE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.GreenYellow
        Me.TYPE_CABLE.DefaultCellStyle = DataGridViewCellStyle7
        Me.TYPE_CABLE.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.TYPE_CABLE.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.TYPE_CABLE, "TYPE_CABLE")
        Me.TYPE_CABLE.Items.AddRange(New Object() {"U-1000 R2V", "U-1000 AR2V", "CR1", "H07RNF"})
        Me.TYPE_CABLE.Name = "TYPE_CABLE"
        Me.TYPE_CABLE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TYPE_CABLE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'CABLE
        '
        Me.CABLE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.GreenYellow
        Me.CABLE.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.CABLE, "CABLE")
        Me.CABLE.MaxInputLength = 100
        Me.CABLE.Name = "CABLE"
        '
        'PUISSANCE
        '
        Me.PUISSANCE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.GreenYellow
        Me.PUISSANCE.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.PUISSANCE, "PUISSANCE")
        Me.PUISSANCE.MaxInputLength = 100
        Me.PUISSANCE.Name = "PUISSANCE"
        '
        'LONGUEUR
        '
        Me.LONGUEUR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.GreenYellow
        Me.LONGUEUR.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.LONGUEUR, "LONGUEUR")
        Me.LONGUEUR.MaxInputLength = 100
        Me.LONGUEUR.Name = "LONGUEUR"
        '
        'COMMENTAIRE
        '
        Me.COMMENTAIRE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.GreenYellow
        Me.COMMENTAIRE.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.COMMENTAIRE, "COMMENTAIRE")
        Me.COMMENTAIRE.MaxInputLength = 100
        Me.COMMENTAIRE.Name = "COMMENTAIRE"
        '
        'TYPE_PROTECTION
        '
        Me.TYPE_PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TYPE_PROTECTION.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.TYPE_PROTECTION.DisplayStyleForCurrentCellOnly = True
        Me.TYPE_PROTECTION.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.TYPE_PROTECTION, "TYPE_PROTECTION")
        Me.TYPE_PROTECTION.Items.AddRange(New Object() {"", "Mono", "Tétra", "Tri", "Uni+Neutre"})
        Me.TYPE_PROTECTION.Name = "TYPE_PROTECTION"
        Me.TYPE_PROTECTION.Sorted = True
        Me.TYPE_PROTECTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Protection
        '
        Me.Protection.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Protection.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Protection.DisplayStyleForCurrentCellOnly = True
        Me.Protection.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Protection, "Protection")
        Me.Protection.Name = "Protection"
        Me.Protection.Sorted = True
        Me.Protection.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'INTENSITE
        '
        Me.INTENSITE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.INTENSITE, "INTENSITE")
        Me.INTENSITE.MaxInputLength = 100
        Me.INTENSITE.Name = "INTENSITE"
        '
        'DIFFERENTIEL
        '
        Me.DIFFERENTIEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.DIFFERENTIEL, "DIFFERENTIEL")
        Me.DIFFERENTIEL.MaxInputLength = 100
        Me.DIFFERENTIEL.Name = "DIFFERENTIEL"
        '
        'Column_Aval
        '
        Me.Column_Aval.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Aval.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_Aval.DisplayStyleForCurrentCellOnly = True
        Me.Column_Aval.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_Aval, "Column_Aval")
        Me.Column_Aval.Items.AddRange(New Object() {"", "Contacteur", "Télerupteur", "Compteur Direct", "Alimentation", "Horloge", "Transformateur"})
        Me.Column_Aval.Name = "Column_Aval"
        Me.Column_Aval.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column_ACCESSOIRE_PROTECTION
        '
        Me.Column_ACCESSOIRE_PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_ACCESSOIRE_PROTECTION.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_ACCESSOIRE_PROTECTION.DisplayStyleForCurrentCellOnly = True
        Me.Column_ACCESSOIRE_PROTECTION.FillWeight = 150.0!
        Me.Column_ACCESSOIRE_PROTECTION.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_ACCESSOIRE_PROTECTION, "Column_ACCESSOIRE_PROTECTION")
        Me.Column_ACCESSOIRE_PROTECTION.Items.AddRange(New Object() {"", "Bobine MX", "Contact SD"})
        Me.Column_ACCESSOIRE_PROTECTION.Name = "Column_ACCESSOIRE_PROTECTION"
        Me.Column_ACCESSOIRE_PROTECTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column_Ordre
        '
        Me.Column_Ordre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Ordre, "Column_Ordre")
        Me.Column_Ordre.Name = "Column_Ordre"
        Me.Column_Ordre.ReadOnly = True
        '
        'ContextMenuStrip_Départs
        '
        Me.ContextMenuStrip_Départs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DéplacerVersTableauBAESToolStripMenuItem})
        Me.ContextMenuStrip_Départs.Name = "ContextMenuStrip_Départs"
        resources.ApplyResources(Me.ContextMenuStrip_Départs, "ContextMenuStrip_Départs")
        '
        'DéplacerVersTableauBAESToolStripMenuItem
        '
        Me.DéplacerVersTableauBAESToolStripMenuItem.Name = "DéplacerVersTableauBAESToolStripMenuItem"
        resources.ApplyResources(Me.DéplacerVersTableauBAESToolStripMenuItem, "DéplacerVersTableauBAESToolStripMenuItem")
        '
        'ToolStrip_undo_datagridview
        '
        resources.ApplyResources(Me.ToolStrip_undo_datagridview, "ToolStrip_undo_datagridview")
        Me.ToolStrip_undo_datagridview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator14, Me.ToolStripButton_ATTRIBUTS_UP, Me.ToolStripButton_ATTRIBUTS_DOWN, Me.ToolStripSeparator4, Me.ToolStripButton_effacer_tableau_depart, Me.ToolStripSeparator3, Me.ToolStripButton_ATTRIBUTS_Exporter, Me.ToolStripSeparator6, Me.ToolStripButton_ATTRIBUTS_Importer_Excel, Me.ToolStripSeparator5, Me.ToolStripDropDownButton2, Me.ToolStripSeparator8, Me.ToolStripButton_Tailes_colonne_depart, Me.ToolStripSeparator12, Me.ToolStripButton_undo_datagridview, Me.ToolStripSeparator18, Me.ToolStripButton2, Me.ToolStripSeparator21, Me.ToolStripButton_ia_saisie_auto})
        Me.ToolStrip_undo_datagridview.Name = "ToolStrip_undo_datagridview"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'ToolStripButton_ATTRIBUTS_UP
        '
        Me.ToolStripButton_ATTRIBUTS_UP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_ATTRIBUTS_UP, "ToolStripButton_ATTRIBUTS_UP")
        Me.ToolStripButton_ATTRIBUTS_UP.Name = "ToolStripButton_ATTRIBUTS_UP"
        '
        'ToolStripButton_ATTRIBUTS_DOWN
        '
        Me.ToolStripButton_ATTRIBUTS_DOWN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_ATTRIBUTS_DOWN, "ToolStripButton_ATTRIBUTS_DOWN")
        Me.ToolStripButton_ATTRIBUTS_DOWN.Name = "ToolStripButton_ATTRIBUTS_DOWN"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripButton_effacer_tableau_depart
        '
        Me.ToolStripButton_effacer_tableau_depart.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_effacer_tableau_depart, "ToolStripButton_effacer_tableau_depart")
        Me.ToolStripButton_effacer_tableau_depart.Name = "ToolStripButton_effacer_tableau_depart"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripButton_ATTRIBUTS_Exporter
        '
        Me.ToolStripButton_ATTRIBUTS_Exporter.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_ATTRIBUTS_Exporter, "ToolStripButton_ATTRIBUTS_Exporter")
        Me.ToolStripButton_ATTRIBUTS_Exporter.Name = "ToolStripButton_ATTRIBUTS_Exporter"
        Me.ToolStripButton_ATTRIBUTS_Exporter.Tag = "Exporter le tableau ci-dessous au format XLS"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripButton_ATTRIBUTS_Importer_Excel
        '
        Me.ToolStripButton_ATTRIBUTS_Importer_Excel.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_ATTRIBUTS_Importer_Excel, "ToolStripButton_ATTRIBUTS_Importer_Excel")
        Me.ToolStripButton_ATTRIBUTS_Importer_Excel.Name = "ToolStripButton_ATTRIBUTS_Importer_Excel"
        Me.ToolStripButton_ATTRIBUTS_Importer_Excel.Tag = "Importer un fichier XLS pour modifier le tableau ci-dessous"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RechercherRemplacerToolStripMenuItem, Me.SupprimerLesDoublonsToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton2, "ToolStripDropDownButton2")
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        '
        'RechercherRemplacerToolStripMenuItem
        '
        Me.RechercherRemplacerToolStripMenuItem.Name = "RechercherRemplacerToolStripMenuItem"
        resources.ApplyResources(Me.RechercherRemplacerToolStripMenuItem, "RechercherRemplacerToolStripMenuItem")
        '
        'SupprimerLesDoublonsToolStripMenuItem
        '
        Me.SupprimerLesDoublonsToolStripMenuItem.Name = "SupprimerLesDoublonsToolStripMenuItem"
        resources.ApplyResources(Me.SupprimerLesDoublonsToolStripMenuItem, "SupprimerLesDoublonsToolStripMenuItem")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'ToolStripButton_Tailes_colonne_depart
        '
        Me.ToolStripButton_Tailes_colonne_depart.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_Tailes_colonne_depart, "ToolStripButton_Tailes_colonne_depart")
        Me.ToolStripButton_Tailes_colonne_depart.Name = "ToolStripButton_Tailes_colonne_depart"
        Me.ToolStripButton_Tailes_colonne_depart.Tag = "Tailles colonnes"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'ToolStripButton_undo_datagridview
        '
        Me.ToolStripButton_undo_datagridview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_undo_datagridview, "ToolStripButton_undo_datagridview")
        Me.ToolStripButton_undo_datagridview.Name = "ToolStripButton_undo_datagridview"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton2.Image = My.Resources.Resources.Icone_1
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        resources.ApplyResources(Me.ToolStripSeparator21, "ToolStripSeparator21")
        '
        'ToolStripButton_ia_saisie_auto
        '
        Me.ToolStripButton_ia_saisie_auto.CheckOnClick = True
        resources.ApplyResources(Me.ToolStripButton_ia_saisie_auto, "ToolStripButton_ia_saisie_auto")
        Me.ToolStripButton_ia_saisie_auto.Name = "ToolStripButton_ia_saisie_auto"
        '
        'ToolStrip4
        '
        resources.ApplyResources(Me.ToolStrip4, "ToolStrip4")
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator15, Me.ToolStripButton_UP_JDB, Me.ToolStripButton_Down_JDB, Me.ToolStripSeparator10, Me.ToolStripButton_undo_protection, Me.ToolStripSeparator17, Me.ToolStripButton_cocher_lensemble_des_departs, Me.ToolStripSeparator16, Me.ToolStripSeparator11, Me.ToolStripButton_Clear_Tableau, Me.ToolStripButton_taille_colonne, Me.ToolStripButton_trier_comme_le_logiciel})
        Me.ToolStrip4.Name = "ToolStrip4"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'ToolStripButton_UP_JDB
        '
        Me.ToolStripButton_UP_JDB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_UP_JDB, "ToolStripButton_UP_JDB")
        Me.ToolStripButton_UP_JDB.Name = "ToolStripButton_UP_JDB"
        '
        'ToolStripButton_Down_JDB
        '
        Me.ToolStripButton_Down_JDB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_Down_JDB, "ToolStripButton_Down_JDB")
        Me.ToolStripButton_Down_JDB.Name = "ToolStripButton_Down_JDB"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'ToolStripButton_undo_protection
        '
        Me.ToolStripButton_undo_protection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_undo_protection, "ToolStripButton_undo_protection")
        Me.ToolStripButton_undo_protection.Name = "ToolStripButton_undo_protection"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'ToolStripButton_cocher_lensemble_des_departs
        '
        Me.ToolStripButton_cocher_lensemble_des_departs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton_cocher_lensemble_des_departs.Image = My.Resources.Resources.check1
        resources.ApplyResources(Me.ToolStripButton_cocher_lensemble_des_departs, "ToolStripButton_cocher_lensemble_des_departs")
        Me.ToolStripButton_cocher_lensemble_des_departs.Name = "ToolStripButton_cocher_lensemble_des_departs"
        Me.ToolStripButton_cocher_lensemble_des_departs.Tag = "Tailles colonnes"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'ToolStripButton_Clear_Tableau
        '
        Me.ToolStripButton_Clear_Tableau.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_Clear_Tableau, "ToolStripButton_Clear_Tableau")
        Me.ToolStripButton_Clear_Tableau.Name = "ToolStripButton_Clear_Tableau"
        '
        'ToolStripButton_taille_colonne
        '
        Me.ToolStripButton_taille_colonne.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_taille_colonne, "ToolStripButton_taille_colonne")
        Me.ToolStripButton_taille_colonne.Name = "ToolStripButton_taille_colonne"
        Me.ToolStripButton_taille_colonne.Tag = "Tailles colonnes"
        '
        'ToolStripButton_trier_comme_le_logiciel
        '
        Me.ToolStripButton_trier_comme_le_logiciel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton_trier_comme_le_logiciel.Image = My.Resources.Resources.Icone_1
        resources.ApplyResources(Me.ToolStripButton_trier_comme_le_logiciel, "ToolStripButton_trier_comme_le_logiciel")
        Me.ToolStripButton_trier_comme_le_logiciel.Name = "ToolStripButton_trier_comme_le_logiciel"
        '
        'DataGridView_Protection
        '
        Me.DataGridView_Protection.AllowUserToResizeRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DataGridView_Protection.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        resources.ApplyResources(Me.DataGridView_Protection, "DataGridView_Protection")
        Me.DataGridView_Protection.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Protection.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView_Protection.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Protection.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Check_affichage, Me.Column_Position, Me.Column_Nom_JDB, Me.Column_compteurs, Me.Column_type_protection, Me.Column_JDB_protection, Me.Column_calibre, Me.Column_Différentiel, Me.Column_Accessoire, Me.Column_Contacteur, Me.Column_Nbr_depart, Me.Column_Sort})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Protection.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridView_Protection.Name = "DataGridView_Protection"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Protection.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridView_Protection.RowTemplate.Height = 21
        Me.DataGridView_Protection.ShowRowErrors = False
        '
        'Column_Check_affichage
        '
        Me.Column_Check_affichage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Check_affichage.FillWeight = 180.0!
        Me.Column_Check_affichage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.Column_Check_affichage, "Column_Check_affichage")
        Me.Column_Check_affichage.Name = "Column_Check_affichage"
        Me.Column_Check_affichage.ReadOnly = True
        Me.Column_Check_affichage.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Column_Position
        '
        Me.Column_Position.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Position, "Column_Position")
        Me.Column_Position.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.Column_Position.Name = "Column_Position"
        Me.Column_Position.ReadOnly = True
        Me.Column_Position.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Column_Nom_JDB
        '
        Me.Column_Nom_JDB.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Nom_JDB.FillWeight = 300.0!
        resources.ApplyResources(Me.Column_Nom_JDB, "Column_Nom_JDB")
        Me.Column_Nom_JDB.Name = "Column_Nom_JDB"
        Me.Column_Nom_JDB.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column_Nom_JDB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_compteurs
        '
        Me.Column_compteurs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_compteurs.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_compteurs.DisplayStyleForCurrentCellOnly = True
        Me.Column_compteurs.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_compteurs, "Column_compteurs")
        Me.Column_compteurs.Items.AddRange(New Object() {""})
        Me.Column_compteurs.Name = "Column_compteurs"
        '
        'Column_type_protection
        '
        Me.Column_type_protection.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_type_protection.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_type_protection.DisplayStyleForCurrentCellOnly = True
        Me.Column_type_protection.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_type_protection, "Column_type_protection")
        Me.Column_type_protection.Items.AddRange(New Object() {"Mono", "Tétra"})
        Me.Column_type_protection.Name = "Column_type_protection"
        Me.Column_type_protection.Sorted = True
        '
        'Column_JDB_protection
        '
        Me.Column_JDB_protection.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_JDB_protection.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_JDB_protection.DisplayStyleForCurrentCellOnly = True
        Me.Column_JDB_protection.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_JDB_protection, "Column_JDB_protection")
        Me.Column_JDB_protection.Items.AddRange(New Object() {"", "Disjoncteur", "Interrupteur"})
        Me.Column_JDB_protection.Name = "Column_JDB_protection"
        Me.Column_JDB_protection.Sorted = True
        '
        'Column_calibre
        '
        Me.Column_calibre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_calibre, "Column_calibre")
        Me.Column_calibre.MaxInputLength = 100
        Me.Column_calibre.Name = "Column_calibre"
        Me.Column_calibre.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Différentiel
        '
        Me.Column_Différentiel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Différentiel, "Column_Différentiel")
        Me.Column_Différentiel.MaxInputLength = 100
        Me.Column_Différentiel.Name = "Column_Différentiel"
        Me.Column_Différentiel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Accessoire
        '
        Me.Column_Accessoire.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Accessoire.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_Accessoire.DisplayStyleForCurrentCellOnly = True
        resources.ApplyResources(Me.Column_Accessoire, "Column_Accessoire")
        Me.Column_Accessoire.Items.AddRange(New Object() {"", "Bobine MX", "Contact NO", "Contact NF", "Contact SD"})
        Me.Column_Accessoire.Name = "Column_Accessoire"
        Me.Column_Accessoire.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Column_Contacteur
        '
        Me.Column_Contacteur.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Contacteur.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_Contacteur.DisplayStyleForCurrentCellOnly = True
        Me.Column_Contacteur.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_Contacteur, "Column_Contacteur")
        Me.Column_Contacteur.Items.AddRange(New Object() {"", "Oui"})
        Me.Column_Contacteur.Name = "Column_Contacteur"
        '
        'Column_Nbr_depart
        '
        Me.Column_Nbr_depart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Nbr_depart.FillWeight = 150.0!
        resources.ApplyResources(Me.Column_Nbr_depart, "Column_Nbr_depart")
        Me.Column_Nbr_depart.Name = "Column_Nbr_depart"
        Me.Column_Nbr_depart.ReadOnly = True
        Me.Column_Nbr_depart.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Sort
        '
        Me.Column_Sort.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Sort, "Column_Sort")
        Me.Column_Sort.Name = "Column_Sort"
        '
        'TabPage_BAES
        '
        Me.TabPage_BAES.Controls.Add(Me.ToolStrip1)
        Me.TabPage_BAES.Controls.Add(Me.DataGridView_BAES)
        resources.ApplyResources(Me.TabPage_BAES, "TabPage_BAES")
        Me.TabPage_BAES.Name = "TabPage_BAES"
        Me.TabPage_BAES.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_UP_BAES, Me.ToolStripButton_Down_BAES, Me.ToolStripSeparator9, Me.ToolStripButton_undo_BAES, Me.ToolStripSeparator19, Me.ToolStripButton_Clear_BAES, Me.ToolStripSeparator13, Me.ToolStripButton3, Me.ToolStripButton_taille_colonne_BAES})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButton_UP_BAES
        '
        Me.ToolStripButton_UP_BAES.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_UP_BAES, "ToolStripButton_UP_BAES")
        Me.ToolStripButton_UP_BAES.Name = "ToolStripButton_UP_BAES"
        '
        'ToolStripButton_Down_BAES
        '
        Me.ToolStripButton_Down_BAES.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_Down_BAES, "ToolStripButton_Down_BAES")
        Me.ToolStripButton_Down_BAES.Name = "ToolStripButton_Down_BAES"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'ToolStripButton_undo_BAES
        '
        Me.ToolStripButton_undo_BAES.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_undo_BAES, "ToolStripButton_undo_BAES")
        Me.ToolStripButton_undo_BAES.Name = "ToolStripButton_undo_BAES"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'ToolStripButton_Clear_BAES
        '
        Me.ToolStripButton_Clear_BAES.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_Clear_BAES, "ToolStripButton_Clear_BAES")
        Me.ToolStripButton_Clear_BAES.Name = "ToolStripButton_Clear_BAES"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.CheckOnClick = True
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'ToolStripButton_taille_colonne_BAES
        '
        Me.ToolStripButton_taille_colonne_BAES.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ToolStripButton_taille_colonne_BAES, "ToolStripButton_taille_colonne_BAES")
        Me.ToolStripButton_taille_colonne_BAES.Name = "ToolStripButton_taille_colonne_BAES"
        Me.ToolStripButton_taille_colonne_BAES.Tag = "Tailles colonnes"
        '
        'DataGridView_BAES
        '
        Me.DataGridView_BAES.AllowDrop = True
        Me.DataGridView_BAES.AllowUserToResizeRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DataGridView_BAES.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        resources.ApplyResources(Me.DataGridView_BAES, "DataGridView_BAES")
        Me.DataGridView_BAES.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_BAES.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridView_BAES.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_BAES.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_BAES_Nom, Me.Column_BAES_Description, Me.Column_BAES_Type_cable, Me.Column_BAES_Cable, Me.Column_BAES_ECL})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_BAES.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridView_BAES.Name = "DataGridView_BAES"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_BAES.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        '
        'Column_BAES_Nom
        '
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.GreenYellow
        Me.Column_BAES_Nom.DefaultCellStyle = DataGridViewCellStyle20
        resources.ApplyResources(Me.Column_BAES_Nom, "Column_BAES_Nom")
        Me.Column_BAES_Nom.MaxInputLength = 100
        Me.Column_BAES_Nom.Name = "Column_BAES_Nom"
        '
        'Column_BAES_Description
        '
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.GreenYellow
        Me.Column_BAES_Description.DefaultCellStyle = DataGridViewCellStyle21
        resources.ApplyResources(Me.Column_BAES_Description, "Column_BAES_Description")
        Me.Column_BAES_Description.MaxInputLength = 100
        Me.Column_BAES_Description.Name = "Column_BAES_Description"
        '
        'Column_BAES_Type_cable
        '
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.GreenYellow
        Me.Column_BAES_Type_cable.DefaultCellStyle = DataGridViewCellStyle22
        Me.Column_BAES_Type_cable.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column_BAES_Type_cable.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_BAES_Type_cable, "Column_BAES_Type_cable")
        Me.Column_BAES_Type_cable.Items.AddRange(New Object() {"U-1000 R2V", "U-1000 AR2V", "CR1", "H07RNF"})
        Me.Column_BAES_Type_cable.Name = "Column_BAES_Type_cable"
        Me.Column_BAES_Type_cable.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column_BAES_Type_cable.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column_BAES_Cable
        '
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.GreenYellow
        Me.Column_BAES_Cable.DefaultCellStyle = DataGridViewCellStyle23
        resources.ApplyResources(Me.Column_BAES_Cable, "Column_BAES_Cable")
        Me.Column_BAES_Cable.MaxInputLength = 100
        Me.Column_BAES_Cable.Name = "Column_BAES_Cable"
        '
        'Column_BAES_ECL
        '
        Me.Column_BAES_ECL.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_BAES_ECL.DisplayStyleForCurrentCellOnly = True
        Me.Column_BAES_ECL.FillWeight = 300.0!
        Me.Column_BAES_ECL.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_BAES_ECL, "Column_BAES_ECL")
        Me.Column_BAES_ECL.Items.AddRange(New Object() {""})
        Me.Column_BAES_ECL.Name = "Column_BAES_ECL"
        Me.Column_BAES_ECL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column_BAES_ECL.Sorted = True
        Me.Column_BAES_ECL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.CheckBox_repere_cable_egal_repere_disjoncteur)
        Me.TabPage4.Controls.Add(Me.CheckBox_bilan_puissance)
        Me.TabPage4.Controls.Add(Me.CheckBox_crrer_etiquettes)
        Me.TabPage4.Controls.Add(Me.CheckBox_open_DWG)
        Me.TabPage4.Controls.Add(Me.CheckBox_creer_fichier_caneco)
        Me.TabPage4.Controls.Add(Me.CheckBox_creer_carnet_cable)
        Me.TabPage4.Controls.Add(Me.CheckBox_imprimer_elec)
        Me.TabPage4.Controls.Add(Me.CheckBox_schema_elec)
        Me.TabPage4.Controls.Add(Me.Button_Générer)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'CheckBox_repere_cable_egal_repere_disjoncteur
        '
        resources.ApplyResources(Me.CheckBox_repere_cable_egal_repere_disjoncteur, "CheckBox_repere_cable_egal_repere_disjoncteur")
        Me.CheckBox_repere_cable_egal_repere_disjoncteur.Name = "CheckBox_repere_cable_egal_repere_disjoncteur"
        Me.CheckBox_repere_cable_egal_repere_disjoncteur.UseVisualStyleBackColor = True
        '
        'CheckBox_bilan_puissance
        '
        resources.ApplyResources(Me.CheckBox_bilan_puissance, "CheckBox_bilan_puissance")
        Me.CheckBox_bilan_puissance.Name = "CheckBox_bilan_puissance"
        Me.CheckBox_bilan_puissance.UseVisualStyleBackColor = True
        '
        'CheckBox_crrer_etiquettes
        '
        resources.ApplyResources(Me.CheckBox_crrer_etiquettes, "CheckBox_crrer_etiquettes")
        Me.CheckBox_crrer_etiquettes.Name = "CheckBox_crrer_etiquettes"
        Me.CheckBox_crrer_etiquettes.UseVisualStyleBackColor = True
        '
        'CheckBox_open_DWG
        '
        resources.ApplyResources(Me.CheckBox_open_DWG, "CheckBox_open_DWG")
        Me.CheckBox_open_DWG.Name = "CheckBox_open_DWG"
        Me.CheckBox_open_DWG.UseVisualStyleBackColor = True
        '
        'CheckBox_creer_fichier_caneco
        '
        resources.ApplyResources(Me.CheckBox_creer_fichier_caneco, "CheckBox_creer_fichier_caneco")
        Me.CheckBox_creer_fichier_caneco.Name = "CheckBox_creer_fichier_caneco"
        Me.CheckBox_creer_fichier_caneco.UseVisualStyleBackColor = True
        '
        'CheckBox_creer_carnet_cable
        '
        resources.ApplyResources(Me.CheckBox_creer_carnet_cable, "CheckBox_creer_carnet_cable")
        Me.CheckBox_creer_carnet_cable.Name = "CheckBox_creer_carnet_cable"
        Me.CheckBox_creer_carnet_cable.UseVisualStyleBackColor = True
        '
        'CheckBox_imprimer_elec
        '
        resources.ApplyResources(Me.CheckBox_imprimer_elec, "CheckBox_imprimer_elec")
        Me.CheckBox_imprimer_elec.Checked = True
        Me.CheckBox_imprimer_elec.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_imprimer_elec.Name = "CheckBox_imprimer_elec"
        Me.CheckBox_imprimer_elec.UseVisualStyleBackColor = True
        '
        'CheckBox_schema_elec
        '
        resources.ApplyResources(Me.CheckBox_schema_elec, "CheckBox_schema_elec")
        Me.CheckBox_schema_elec.Checked = True
        Me.CheckBox_schema_elec.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_schema_elec.Name = "CheckBox_schema_elec"
        Me.CheckBox_schema_elec.UseVisualStyleBackColor = True
        '
        'Button_Générer
        '
        resources.ApplyResources(Me.Button_Générer, "Button_Générer")
        Me.Button_Générer.Name = "Button_Générer"
        Me.Button_Générer.UseVisualStyleBackColor = True
        '
        'OpenFileDialog_DRANERO
        '
        resources.ApplyResources(Me.OpenFileDialog_DRANERO, "OpenFileDialog_DRANERO")
        '
        'SaveFileDialog_DRANERO
        '
        resources.ApplyResources(Me.SaveFileDialog_DRANERO, "SaveFileDialog_DRANERO")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.ToolStripSeparator1, Me.OuvrirToolStripButton1, Me.EnregistrerToolStripButton, Me.ToolStripButton_close_dwg, Me.toolStripSeparator, Me.ToolStripSeparator20, Me.ToolStripButton_afficher_carnet_cables, Me.ToolStripButton1})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripSeparator7, Me.ToolStripMenuItem8, Me.ToolStripSeparator22, Me.Outils})
        resources.ApplyResources(Me.ToolStripDropDownButton1, "ToolStripDropDownButton1")
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'OuvrirToolStripButton1
        '
        Me.OuvrirToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.OuvrirToolStripButton1, "OuvrirToolStripButton1")
        Me.OuvrirToolStripButton1.Name = "OuvrirToolStripButton1"
        '
        'EnregistrerToolStripButton
        '
        Me.EnregistrerToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.EnregistrerToolStripButton, "EnregistrerToolStripButton")
        Me.EnregistrerToolStripButton.Name = "EnregistrerToolStripButton"
        '
        'ToolStripButton_close_dwg
        '
        Me.ToolStripButton_close_dwg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_close_dwg, "ToolStripButton_close_dwg")
        Me.ToolStripButton_close_dwg.Name = "ToolStripButton_close_dwg"
        Me.ToolStripButton_close_dwg.Tag = "Fermer DWG en cours"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        resources.ApplyResources(Me.ToolStripSeparator20, "ToolStripSeparator20")
        '
        'ToolStripButton_afficher_carnet_cables
        '
        Me.ToolStripButton_afficher_carnet_cables.CheckOnClick = True
        resources.ApplyResources(Me.ToolStripButton_afficher_carnet_cables, "ToolStripButton_afficher_carnet_cables")
        Me.ToolStripButton_afficher_carnet_cables.Name = "ToolStripButton_afficher_carnet_cables"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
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
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        resources.ApplyResources(Me.ToolStripSeparator22, "ToolStripSeparator22")
        '
        'Outils
        '
        Me.Outils.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MajGENERALToolStripMenuItem})
        Me.Outils.Name = "Outils"
        resources.ApplyResources(Me.Outils, "Outils")
        '
        'MajGENERALToolStripMenuItem
        '
        Me.MajGENERALToolStripMenuItem.Name = "MajGENERALToolStripMenuItem"
        resources.ApplyResources(Me.MajGENERALToolStripMenuItem, "MajGENERALToolStripMenuItem")
        '
        'Form_AUTO
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TabControl_Etape_gen)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Name = "Form_AUTO"
        Me.TabControl_Etape_gen.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridView_Départs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Départs.ResumeLayout(False)
        Me.ToolStrip_undo_datagridview.ResumeLayout(False)
        Me.ToolStrip_undo_datagridview.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        CType(Me.DataGridView_Protection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_BAES.ResumeLayout(False)
        Me.TabPage_BAES.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView_BAES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
