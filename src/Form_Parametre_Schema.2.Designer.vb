Partial Class Form_Parametre_Schema
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Parametre_Schema))
        Me.SplitContainer_Titre = New System.Windows.Forms.SplitContainer()
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.Button_Save_MON_model = New System.Windows.Forms.Button()
        Me.TabControl_DRANERO = New System.Windows.Forms.TabControl()
        Me.TabPage_Logo_Infos = New System.Windows.Forms.TabPage()
        Me.TextBox_Path_Logo = New System.Windows.Forms.TextBox()
        Me.TextBox_Contact = New System.Windows.Forms.TextBox()
        Me.TextBox_Ville = New System.Windows.Forms.TextBox()
        Me.TextBox_Adresse = New System.Windows.Forms.TextBox()
        Me.TextBox_Nom_Société = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button_ouvrir = New System.Windows.Forms.Button()
        Me.PictureBox_Logo = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button_supprimer = New System.Windows.Forms.Button()
        Me.TabPage_Cartouche = New System.Windows.Forms.TabPage()
        Me.Button_Save_datagridview_cartouche = New System.Windows.Forms.Button()
        Me.Button_Importer_mes_blocs_Cartouche = New System.Windows.Forms.Button()
        Me.DataGridView_Cartouche = New System.Windows.Forms.DataGridView()
        Me.Column_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Attribut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Liste = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ContextMenuStrip_Cartouche = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SupprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TabPage_Indice = New System.Windows.Forms.TabPage()
        Me.Button_Enregistrer_indice = New System.Windows.Forms.Button()
        Me.Button_importer_indice_revision = New System.Windows.Forms.Button()
        Me.DataGridView_Indice = New System.Windows.Forms.DataGridView()
        Me.Column_Name2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Attribut2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Description2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Liste2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ContextMenuStrip_Indice = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_SUp_Indice = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage_Repererage = New System.Windows.Forms.TabPage()
        Me.Button_save_repere = New System.Windows.Forms.Button()
        Me.Button_Blocs_reperer = New System.Windows.Forms.Button()
        Me.DataGridView_Repere = New System.Windows.Forms.DataGridView()
        Me.Column_Name3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Attribut3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Description3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Liste3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ContextMenuStrip_Attributs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox_trier_bornes = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label1004 = New System.Windows.Forms.Label()
        Me.CheckBox_BD_Unifiliare = New System.Windows.Forms.CheckBox()
        Me.ComboBox_Trie_pour_carnet_cable = New System.Windows.Forms.ComboBox()
        Me.CheckBox_Separer_borne_par_mise_a_la_linge = New System.Windows.Forms.CheckBox()
        Me.CheckBox_PDG_Portrait = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CheckBox_Supprimer_espace_borne = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown_Pourcentage_Fenetres = New System.Windows.Forms.NumericUpDown()
        Me.DataGridView_JDB_PTS = New System.Windows.Forms.DataGridView()
        Me.Column_Nom_bloc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JDB_Attribut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Visibilite_bloc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_PTS_X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_PTS_Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckBox_AVIS = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown_debut_Reperage = New System.Windows.Forms.NumericUpDown()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TabPage_Mon_Model = New System.Windows.Forms.TabPage()
        Me.TextBox_Larg_etiquette = New System.Windows.Forms.TextBox()
        Me.Label_larg_etiquette_test = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.TextBox_Y_Conducteurs = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox_Y_Limite_Basse_JDB_Milieu = New System.Windows.Forms.TextBox()
        Me.TextBox_Y_Limite_Haute_JDB_Milieu = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox_Y_hauteur_JDB_BAS = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox_Y_hauteur_JDB_Milieu = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox_Y_hauteur_JDB_Haut = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox_Y_hauteur_max_departs = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox_Y_Disjoncteur = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox_larg_Folio = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox_Y_hauteur_folio = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox_Y_aval_Disjoncteur = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox_Y_raccordement = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox_Y_Hauteur_etiquette = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox_Y_ETIQUETTE = New System.Windows.Forms.TextBox()
        Me.TabPage_mes_repearages = New System.Windows.Forms.TabPage()
        Me.ListBox_repere_bornes_type_2 = New System.Windows.Forms.ListBox()
        Me.ListBox_repere_Bornes = New System.Windows.Forms.ListBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.ListBox_repere_bobine_mx = New System.Windows.Forms.ListBox()
        Me.ListBox_repere_telerupteur = New System.Windows.Forms.ListBox()
        Me.ListBox_repere_contacteurs = New System.Windows.Forms.ListBox()
        Me.ListBox_REPERE_PROTECTION = New System.Windows.Forms.ListBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC = New System.Windows.Forms.TextBox()
        Me.TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3 = New System.Windows.Forms.TextBox()
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2 = New System.Windows.Forms.TextBox()
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Protection_Disjoncteur = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Protection_Aucune = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Voyant = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Parafoudre = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Centrale_mesure = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Rac_Milieu_Phase_3 = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Rac_Milieu_Phase_2 = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Rac_Milieu = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Rac_amont_phase_3 = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Rac_amont_Phase_2 = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Rac_amont = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Compteur_aval_protection = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_aval_protection_Aucun = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Raccord_Gauche = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Renvois = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Bornes_et_BAES = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Bornes = New System.Windows.Forms.TextBox()
        Me.TextBox_Conception_TRAVESANT_AVEC_renvoi = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_TRAVESANT_SANS_renvoi = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Aval_protection_SANS_renvoi = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Aval_protection_Contacteur = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Aval_protection_Accessoire = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Aval_protection_et_renvoi = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Bobine_MX = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Interrupteur = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_aval_arrivée = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Arrivée = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TextBox_Conception_Auto_Amont_traversant = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_INI = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Titre.Panel1.SuspendLayout()
        Me.SplitContainer_Titre.Panel2.SuspendLayout()
        Me.SplitContainer_Titre.SuspendLayout()
        Me.TabControl_DRANERO.SuspendLayout()
        Me.TabPage_Logo_Infos.SuspendLayout()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Cartouche.SuspendLayout()
        CType(Me.DataGridView_Cartouche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Cartouche.SuspendLayout()
        Me.TabPage_Indice.SuspendLayout()
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Indice.SuspendLayout()
        Me.TabPage_Repererage.SuspendLayout()
        CType(Me.DataGridView_Repere, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Attributs.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.NumericUpDown_Pourcentage_Fenetres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_JDB_PTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_debut_Reperage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Mon_Model.SuspendLayout()
        Me.TabPage_mes_repearages.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer_Titre
        '
        resources.ApplyResources(Me.SplitContainer_Titre, "SplitContainer_Titre")
        Me.SplitContainer_Titre.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer_Titre.Name = "SplitContainer_Titre"
        '
        'SplitContainer_Titre.Panel1
        '
        resources.ApplyResources(Me.SplitContainer_Titre.Panel1, "SplitContainer_Titre.Panel1")
        Me.SplitContainer_Titre.Panel1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.SplitContainer_Titre.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SplitContainer_Titre.Panel1.Controls.Add(Me.Label_Titre)
        Me.SplitContainer_Titre.Panel1.Tag = "fggf"
        '
        'SplitContainer_Titre.Panel2
        '
        Me.SplitContainer_Titre.Panel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.Button_Save_MON_model)
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.TabControl_DRANERO)
        Me.SplitContainer_Titre.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        '
        'Label_Titre
        '
        resources.ApplyResources(Me.Label_Titre, "Label_Titre")
        Me.Label_Titre.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label_Titre.Name = "Label_Titre"
        '
        'Button_Save_MON_model
        '
        resources.ApplyResources(Me.Button_Save_MON_model, "Button_Save_MON_model")
        Me.Button_Save_MON_model.Name = "Button_Save_MON_model"
        Me.Button_Save_MON_model.UseVisualStyleBackColor = True
        '
        'TabControl_DRANERO
        '
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_Logo_Infos)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_Cartouche)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_Indice)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_Repererage)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage2)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_Mon_Model)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_mes_repearages)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage4)
        resources.ApplyResources(Me.TabControl_DRANERO, "TabControl_DRANERO")
        Me.TabControl_DRANERO.Name = "TabControl_DRANERO"
        Me.TabControl_DRANERO.SelectedIndex = 0
        '
        'TabPage_Logo_Infos
        '
        Me.TabPage_Logo_Infos.Controls.Add(Me.TextBox_Path_Logo)
        Me.TabPage_Logo_Infos.Controls.Add(Me.TextBox_Contact)
        Me.TabPage_Logo_Infos.Controls.Add(Me.TextBox_Ville)
        Me.TabPage_Logo_Infos.Controls.Add(Me.TextBox_Adresse)
        Me.TabPage_Logo_Infos.Controls.Add(Me.TextBox_Nom_Société)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Label10)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Label12)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Button_Save)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Label11)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Label9)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Button_ouvrir)
        Me.TabPage_Logo_Infos.Controls.Add(Me.PictureBox_Logo)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Label7)
        Me.TabPage_Logo_Infos.Controls.Add(Me.Button_supprimer)
        resources.ApplyResources(Me.TabPage_Logo_Infos, "TabPage_Logo_Infos")
        Me.TabPage_Logo_Infos.Name = "TabPage_Logo_Infos"
        Me.TabPage_Logo_Infos.UseVisualStyleBackColor = True
        '
        'TextBox_Path_Logo
        '
        resources.ApplyResources(Me.TextBox_Path_Logo, "TextBox_Path_Logo")
        Me.TextBox_Path_Logo.Name = "TextBox_Path_Logo"
        Me.TextBox_Path_Logo.ReadOnly = True
        '
        'TextBox_Contact
        '
        resources.ApplyResources(Me.TextBox_Contact, "TextBox_Contact")
        Me.TextBox_Contact.Name = "TextBox_Contact"
        '
        'TextBox_Ville
        '
        resources.ApplyResources(Me.TextBox_Ville, "TextBox_Ville")
        Me.TextBox_Ville.Name = "TextBox_Ville"
        '
        'TextBox_Adresse
        '
        resources.ApplyResources(Me.TextBox_Adresse, "TextBox_Adresse")
        Me.TextBox_Adresse.Name = "TextBox_Adresse"
        '
        'TextBox_Nom_Société
        '
        resources.ApplyResources(Me.TextBox_Nom_Société, "TextBox_Nom_Société")
        Me.TextBox_Nom_Société.Name = "TextBox_Nom_Société"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label10.Name = "Label10"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label12.Name = "Label12"
        '
        'Button_Save
        '
        resources.ApplyResources(Me.Button_Save, "Button_Save")
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.UseVisualStyleBackColor = True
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
        'Button_ouvrir
        '
        resources.ApplyResources(Me.Button_ouvrir, "Button_ouvrir")
        Me.Button_ouvrir.Name = "Button_ouvrir"
        Me.Button_ouvrir.UseVisualStyleBackColor = True
        '
        'PictureBox_Logo
        '
        Me.PictureBox_Logo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.PictureBox_Logo, "PictureBox_Logo")
        Me.PictureBox_Logo.Name = "PictureBox_Logo"
        Me.PictureBox_Logo.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label7.Name = "Label7"
        '
        'Button_supprimer
        '
        Me.Button_supprimer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Button_supprimer, "Button_supprimer")
        Me.Button_supprimer.Name = "Button_supprimer"
        Me.Button_supprimer.UseVisualStyleBackColor = True
        '
        'TabPage_Cartouche
        '
        Me.TabPage_Cartouche.Controls.Add(Me.Button_Save_datagridview_cartouche)
        Me.TabPage_Cartouche.Controls.Add(Me.Button_Importer_mes_blocs_Cartouche)
        Me.TabPage_Cartouche.Controls.Add(Me.DataGridView_Cartouche)
        Me.TabPage_Cartouche.Controls.Add(Me.Label16)
        Me.TabPage_Cartouche.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.TabPage_Cartouche, "TabPage_Cartouche")
        Me.TabPage_Cartouche.Name = "TabPage_Cartouche"
        Me.TabPage_Cartouche.UseVisualStyleBackColor = True
        '
        'Button_Save_datagridview_cartouche
        '
        resources.ApplyResources(Me.Button_Save_datagridview_cartouche, "Button_Save_datagridview_cartouche")
        Me.Button_Save_datagridview_cartouche.Name = "Button_Save_datagridview_cartouche"
        Me.Button_Save_datagridview_cartouche.UseVisualStyleBackColor = True
        '
        'Button_Importer_mes_blocs_Cartouche
        '
        resources.ApplyResources(Me.Button_Importer_mes_blocs_Cartouche, "Button_Importer_mes_blocs_Cartouche")
        Me.Button_Importer_mes_blocs_Cartouche.Name = "Button_Importer_mes_blocs_Cartouche"
        Me.Button_Importer_mes_blocs_Cartouche.UseVisualStyleBackColor = True
        '
        'DataGridView_Cartouche
        '
        Me.DataGridView_Cartouche.AllowUserToAddRows = False
        Me.DataGridView_Cartouche.AllowUserToResizeRows = False
        Me.DataGridView_Cartouche.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_Cartouche.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Cartouche.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Name, Me.Column_Attribut, Me.Column_Description, Me.Column_Liste})
        Me.DataGridView_Cartouche.ContextMenuStrip = Me.ContextMenuStrip_Cartouche
        resources.ApplyResources(Me.DataGridView_Cartouche, "DataGridView_Cartouche")
        Me.DataGridView_Cartouche.MultiSelect = False
        Me.DataGridView_Cartouche.Name = "DataGridView_Cartouche"
        '
        'Column_Name
        '
        Me.Column_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Name, "Column_Name")
        Me.Column_Name.Name = "Column_Name"
        '
        'Column_Attribut
        '
        Me.Column_Attribut.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Attribut, "Column_Attribut")
        Me.Column_Attribut.Name = "Column_Attribut"
        '
        'Column_Description
        '
        Me.Column_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Description, "Column_Description")
        Me.Column_Description.Name = "Column_Description"
        '
        'Column_Liste
        '
        Me.Column_Liste.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Liste, "Column_Liste")
        Me.Column_Liste.Items.AddRange(New Object() {"Nom de votre société", "Adresse", "Code postal et ville", "Contact", "N° d' Affaire", "Nom du Client", "Nom du Service Client", "Titre de l'affaire", "Sous-titre de l'affaire", "Titre du Plan", "Sous-titre du Plan", "N° de Plan", "Nom du folio", "IK1 Max", "IK2/3 Max", "Régime de neutre", "Decription armoire"})
        Me.Column_Liste.Name = "Column_Liste"
        '
        'ContextMenuStrip_Cartouche
        '
        Me.ContextMenuStrip_Cartouche.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerToolStripMenuItem})
        Me.ContextMenuStrip_Cartouche.Name = "ContextMenuStrip_nomenclature"
        resources.ApplyResources(Me.ContextMenuStrip_Cartouche, "ContextMenuStrip_Cartouche")
        '
        'SupprimerToolStripMenuItem
        '
        Me.SupprimerToolStripMenuItem.Name = "SupprimerToolStripMenuItem"
        resources.ApplyResources(Me.SupprimerToolStripMenuItem, "SupprimerToolStripMenuItem")
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label16.Name = "Label16"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label15.Name = "Label15"
        '
        'TabPage_Indice
        '
        Me.TabPage_Indice.Controls.Add(Me.Button_Enregistrer_indice)
        Me.TabPage_Indice.Controls.Add(Me.Button_importer_indice_revision)
        Me.TabPage_Indice.Controls.Add(Me.DataGridView_Indice)
        Me.TabPage_Indice.Controls.Add(Me.Label5)
        Me.TabPage_Indice.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.TabPage_Indice, "TabPage_Indice")
        Me.TabPage_Indice.Name = "TabPage_Indice"
        Me.TabPage_Indice.UseVisualStyleBackColor = True
        '
        'Button_Enregistrer_indice
        '
        resources.ApplyResources(Me.Button_Enregistrer_indice, "Button_Enregistrer_indice")
        Me.Button_Enregistrer_indice.Name = "Button_Enregistrer_indice"
        Me.Button_Enregistrer_indice.UseVisualStyleBackColor = True
        '
        'Button_importer_indice_revision
        '
        resources.ApplyResources(Me.Button_importer_indice_revision, "Button_importer_indice_revision")
        Me.Button_importer_indice_revision.Name = "Button_importer_indice_revision"
        Me.Button_importer_indice_revision.UseVisualStyleBackColor = True
        '
        'DataGridView_Indice
        '
        Me.DataGridView_Indice.AllowUserToAddRows = False
        Me.DataGridView_Indice.AllowUserToResizeRows = False
        Me.DataGridView_Indice.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_Indice.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Indice.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Name2, Me.Column_Attribut2, Me.Column_Description2, Me.Column_Liste2})
        Me.DataGridView_Indice.ContextMenuStrip = Me.ContextMenuStrip_Indice
        resources.ApplyResources(Me.DataGridView_Indice, "DataGridView_Indice")
        Me.DataGridView_Indice.MultiSelect = False
        Me.DataGridView_Indice.Name = "DataGridView_Indice"
        '
        'Column_Name2
        '
        Me.Column_Name2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Name2, "Column_Name2")
        Me.Column_Name2.Name = "Column_Name2"
        '
        'Column_Attribut2
        '
        Me.Column_Attribut2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Attribut2, "Column_Attribut2")
        Me.Column_Attribut2.Name = "Column_Attribut2"
        '
        'Column_Description2
        '
        Me.Column_Description2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Description2, "Column_Description2")
        Me.Column_Description2.Name = "Column_Description2"
        '
        'Column_Liste2
        '
        Me.Column_Liste2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Liste2, "Column_Liste2")
        Me.Column_Liste2.Items.AddRange(New Object() {"Indice A - Modification", "Indice A - Date", "Indice A - Dessiné par", "Indice A - Vérifié par", "Indice A - Approuvé par", "Indice B - Modification", "Indice B - Date", "Indice B - Dessiné par", "Indice B - Vérifié par", "Indice B - Approuvé par", "Indice C - Modification", "Indice C - Date", "Indice C - Dessiné par", "Indice C - Vérifié par", "Indice C - Approuvé par", "Indice D - Modification", "Indice D - Date", "Indice D - Dessiné par", "Indice D - Vérifié par", "Indice D - Approuvé par", "Indice E - Modification", "Indice E - Date", "Indice E - Dessiné par", "Indice E - Vérifié par", "Indice E - Approuvé par", "Indice F - Modification", "Indice F - Date", "Indice F - Dessiné par", "Indice F - Vérifié par", "Indice F - Approuvé par", "Indice G - Modification", "Indice G - Date", "Indice G - Dessiné par", "Indice G - Vérifié par", "Indice G - Approuvé par", "Indice H - Modification", "Indice H - Date", "Indice H - Dessiné par", "Indice H - Vérifié par", "Indice H - Approuvé par", "Indice I - Modification", "Indice I - Date", "Indice I - Dessiné par", "Indice I - Vérifié par", "Indice I - Approuvé par", "Indice J - Modification", "Indice J - Date", "Indice J - Dessiné par", "Indice J - Vérifié par", "Indice J - Approuvé par", "Indice K - Modification", "Indice K - Date", "Indice K - Dessiné par", "Indice K - Vérifié par", "Indice K - Approuvé par"})
        Me.Column_Liste2.Name = "Column_Liste2"
        '
        'ContextMenuStrip_Indice
        '
        Me.ContextMenuStrip_Indice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_SUp_Indice})
        Me.ContextMenuStrip_Indice.Name = "ContextMenuStrip_nomenclature"
        resources.ApplyResources(Me.ContextMenuStrip_Indice, "ContextMenuStrip_Indice")
        '
        'ToolStripMenuItem_SUp_Indice
        '
        Me.ToolStripMenuItem_SUp_Indice.Name = "ToolStripMenuItem_SUp_Indice"
        resources.ApplyResources(Me.ToolStripMenuItem_SUp_Indice, "ToolStripMenuItem_SUp_Indice")
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label6.Name = "Label6"
        '
        'TabPage_Repererage
        '
        Me.TabPage_Repererage.Controls.Add(Me.Button_save_repere)
        Me.TabPage_Repererage.Controls.Add(Me.Button_Blocs_reperer)
        Me.TabPage_Repererage.Controls.Add(Me.DataGridView_Repere)
        Me.TabPage_Repererage.Controls.Add(Me.Label8)
        Me.TabPage_Repererage.Controls.Add(Me.Label13)
        resources.ApplyResources(Me.TabPage_Repererage, "TabPage_Repererage")
        Me.TabPage_Repererage.Name = "TabPage_Repererage"
        Me.TabPage_Repererage.UseVisualStyleBackColor = True
        '
        'Button_save_repere
        '
        resources.ApplyResources(Me.Button_save_repere, "Button_save_repere")
        Me.Button_save_repere.Name = "Button_save_repere"
        Me.Button_save_repere.UseVisualStyleBackColor = True
        '
        'Button_Blocs_reperer
        '
        resources.ApplyResources(Me.Button_Blocs_reperer, "Button_Blocs_reperer")
        Me.Button_Blocs_reperer.Name = "Button_Blocs_reperer"
        Me.Button_Blocs_reperer.UseVisualStyleBackColor = True
        '
        'DataGridView_Repere
        '
        Me.DataGridView_Repere.AllowUserToAddRows = False
        Me.DataGridView_Repere.AllowUserToResizeRows = False
        Me.DataGridView_Repere.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_Repere.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Repere.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Name3, Me.Column_Attribut3, Me.Column_Description3, Me.Column_Liste3})
        Me.DataGridView_Repere.ContextMenuStrip = Me.ContextMenuStrip_Attributs
        resources.ApplyResources(Me.DataGridView_Repere, "DataGridView_Repere")
        Me.DataGridView_Repere.MultiSelect = False
        Me.DataGridView_Repere.Name = "DataGridView_Repere"
        Me.DataGridView_Repere.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Column_Name3
        '
        Me.Column_Name3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Name3, "Column_Name3")
        Me.Column_Name3.Name = "Column_Name3"
        '
        'Column_Attribut3
        '
        Me.Column_Attribut3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Attribut3, "Column_Attribut3")
        Me.Column_Attribut3.Name = "Column_Attribut3"
        '
        'Column_Description3
        '
        Me.Column_Description3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Description3, "Column_Description3")
        Me.Column_Description3.Name = "Column_Description3"
        '
        'Column_Liste3
        '
        Me.Column_Liste3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Liste3, "Column_Liste3")
        Me.Column_Liste3.Items.AddRange(New Object() {"Repère - Bornes", "Repère - Protections", "Repère - Telerupteurs", "Repère - Contacteurs", "Repère - Bobine MX", "Repère - Folios", "Repère - Page de garde", "Repère - Nombre Folio", "Repère - Indice Folio", "Repère - Bornes Type 2"})
        Me.Column_Liste3.Name = "Column_Liste3"
        '
        'ContextMenuStrip_Attributs
        '
        Me.ContextMenuStrip_Attributs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.ContextMenuStrip_Attributs.Name = "ContextMenuStrip_nomenclature"
        resources.ApplyResources(Me.ContextMenuStrip_Attributs, "ContextMenuStrip_Attributs")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label8.Name = "Label8"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label13.Name = "Label13"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.ComboBox_trier_bornes)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label1004)
        Me.TabPage2.Controls.Add(Me.CheckBox_BD_Unifiliare)
        Me.TabPage2.Controls.Add(Me.ComboBox_Trie_pour_carnet_cable)
        Me.TabPage2.Controls.Add(Me.CheckBox_Separer_borne_par_mise_a_la_linge)
        Me.TabPage2.Controls.Add(Me.CheckBox_PDG_Portrait)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.CheckBox_Supprimer_espace_borne)
        Me.TabPage2.Controls.Add(Me.NumericUpDown_Pourcentage_Fenetres)
        Me.TabPage2.Controls.Add(Me.DataGridView_JDB_PTS)
        Me.TabPage2.Controls.Add(Me.CheckBox_AVIS)
        Me.TabPage2.Controls.Add(Me.NumericUpDown_debut_Reperage)
        Me.TabPage2.Controls.Add(Me.Label40)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ComboBox_trier_bornes
        '
        Me.ComboBox_trier_bornes.FormattingEnabled = True
        Me.ComboBox_trier_bornes.Items.AddRange(New Object() {resources.GetString("ComboBox_trier_bornes.Items"), resources.GetString("ComboBox_trier_bornes.Items1"), resources.GetString("ComboBox_trier_bornes.Items2")})
        resources.ApplyResources(Me.ComboBox_trier_bornes, "ComboBox_trier_bornes")
        Me.ComboBox_trier_bornes.Name = "ComboBox_trier_bornes"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label1004
        '
        resources.ApplyResources(Me.Label1004, "Label1004")
        Me.Label1004.Name = "Label1004"
        '
        'CheckBox_BD_Unifiliare
        '
        resources.ApplyResources(Me.CheckBox_BD_Unifiliare, "CheckBox_BD_Unifiliare")
        Me.CheckBox_BD_Unifiliare.Name = "CheckBox_BD_Unifiliare"
        Me.CheckBox_BD_Unifiliare.UseVisualStyleBackColor = True
        '
        'ComboBox_Trie_pour_carnet_cable
        '
        Me.ComboBox_Trie_pour_carnet_cable.FormattingEnabled = True
        Me.ComboBox_Trie_pour_carnet_cable.Items.AddRange(New Object() {resources.GetString("ComboBox_Trie_pour_carnet_cable.Items"), resources.GetString("ComboBox_Trie_pour_carnet_cable.Items1"), resources.GetString("ComboBox_Trie_pour_carnet_cable.Items2"), resources.GetString("ComboBox_Trie_pour_carnet_cable.Items3")})
        resources.ApplyResources(Me.ComboBox_Trie_pour_carnet_cable, "ComboBox_Trie_pour_carnet_cable")
        Me.ComboBox_Trie_pour_carnet_cable.Name = "ComboBox_Trie_pour_carnet_cable"
        '
        'CheckBox_Separer_borne_par_mise_a_la_linge
        '
        resources.ApplyResources(Me.CheckBox_Separer_borne_par_mise_a_la_linge, "CheckBox_Separer_borne_par_mise_a_la_linge")
        Me.CheckBox_Separer_borne_par_mise_a_la_linge.Name = "CheckBox_Separer_borne_par_mise_a_la_linge"
        Me.CheckBox_Separer_borne_par_mise_a_la_linge.UseVisualStyleBackColor = True
        '
        'CheckBox_PDG_Portrait
        '
        resources.ApplyResources(Me.CheckBox_PDG_Portrait, "CheckBox_PDG_Portrait")
        Me.CheckBox_PDG_Portrait.Name = "CheckBox_PDG_Portrait"
        Me.CheckBox_PDG_Portrait.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'CheckBox_Supprimer_espace_borne
        '
        resources.ApplyResources(Me.CheckBox_Supprimer_espace_borne, "CheckBox_Supprimer_espace_borne")
        Me.CheckBox_Supprimer_espace_borne.Name = "CheckBox_Supprimer_espace_borne"
        Me.CheckBox_Supprimer_espace_borne.UseVisualStyleBackColor = True
        '
        'NumericUpDown_Pourcentage_Fenetres
        '
        resources.ApplyResources(Me.NumericUpDown_Pourcentage_Fenetres, "NumericUpDown_Pourcentage_Fenetres")
        Me.NumericUpDown_Pourcentage_Fenetres.Name = "NumericUpDown_Pourcentage_Fenetres"
        Me.NumericUpDown_Pourcentage_Fenetres.Value = New Decimal(New Integer() {98, 0, 0, 0})
        '
        'DataGridView_JDB_PTS
        '
        Me.DataGridView_JDB_PTS.AllowUserToAddRows = False
        Me.DataGridView_JDB_PTS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_JDB_PTS.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Nom_bloc, Me.Column_JDB_Attribut, Me.Column_Visibilite_bloc, Me.Column_Type, Me.Column_PTS_X, Me.Column_PTS_Y})
        resources.ApplyResources(Me.DataGridView_JDB_PTS, "DataGridView_JDB_PTS")
        Me.DataGridView_JDB_PTS.Name = "DataGridView_JDB_PTS"
        '
        'Column_Nom_bloc
        '
        resources.ApplyResources(Me.Column_Nom_bloc, "Column_Nom_bloc")
        Me.Column_Nom_bloc.Name = "Column_Nom_bloc"
        '
        'Column_JDB_Attribut
        '
        resources.ApplyResources(Me.Column_JDB_Attribut, "Column_JDB_Attribut")
        Me.Column_JDB_Attribut.Name = "Column_JDB_Attribut"
        '
        'Column_Visibilite_bloc
        '
        resources.ApplyResources(Me.Column_Visibilite_bloc, "Column_Visibilite_bloc")
        Me.Column_Visibilite_bloc.Name = "Column_Visibilite_bloc"
        '
        'Column_Type
        '
        resources.ApplyResources(Me.Column_Type, "Column_Type")
        Me.Column_Type.Name = "Column_Type"
        '
        'Column_PTS_X
        '
        resources.ApplyResources(Me.Column_PTS_X, "Column_PTS_X")
        Me.Column_PTS_X.Name = "Column_PTS_X"
        '
        'Column_PTS_Y
        '
        resources.ApplyResources(Me.Column_PTS_Y, "Column_PTS_Y")
        Me.Column_PTS_Y.Name = "Column_PTS_Y"
        '
        'CheckBox_AVIS
        '
        resources.ApplyResources(Me.CheckBox_AVIS, "CheckBox_AVIS")
        Me.CheckBox_AVIS.Name = "CheckBox_AVIS"
        Me.CheckBox_AVIS.UseVisualStyleBackColor = True
        '
        'NumericUpDown_debut_Reperage
        '
        resources.ApplyResources(Me.NumericUpDown_debut_Reperage, "NumericUpDown_debut_Reperage")
        Me.NumericUpDown_debut_Reperage.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_debut_Reperage.Name = "NumericUpDown_debut_Reperage"
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        '
        'TabPage_Mon_Model
        '
        resources.ApplyResources(Me.TabPage_Mon_Model, "TabPage_Mon_Model")
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Larg_etiquette)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label_larg_etiquette_test)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label80)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_Conducteurs)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label33)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_Limite_Basse_JDB_Milieu)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_Limite_Haute_JDB_Milieu)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label32)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label30)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_hauteur_JDB_BAS)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label29)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_hauteur_JDB_Milieu)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label27)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_hauteur_JDB_Haut)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label28)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_hauteur_max_departs)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label25)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_Disjoncteur)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label26)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_larg_Folio)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label24)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_hauteur_folio)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label23)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_aval_Disjoncteur)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label21)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_raccordement)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label20)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_Hauteur_etiquette)
        Me.TabPage_Mon_Model.Controls.Add(Me.Label17)
        Me.TabPage_Mon_Model.Controls.Add(Me.TextBox_Y_ETIQUETTE)
        Me.TabPage_Mon_Model.Name = "TabPage_Mon_Model"
        Me.TabPage_Mon_Model.UseVisualStyleBackColor = True
        '
        'TextBox_Larg_etiquette
        '
        resources.ApplyResources(Me.TextBox_Larg_etiquette, "TextBox_Larg_etiquette")
        Me.TextBox_Larg_etiquette.Name = "TextBox_Larg_etiquette"
        Me.TextBox_Larg_etiquette.Tag = ""
        '
        'Label_larg_etiquette_test
        '
        resources.ApplyResources(Me.Label_larg_etiquette_test, "Label_larg_etiquette_test")
        Me.Label_larg_etiquette_test.Name = "Label_larg_etiquette_test"
        '
        'Label80
        '
        resources.ApplyResources(Me.Label80, "Label80")
        Me.Label80.Name = "Label80"
        '
        'TextBox_Y_Conducteurs
        '
        resources.ApplyResources(Me.TextBox_Y_Conducteurs, "TextBox_Y_Conducteurs")
        Me.TextBox_Y_Conducteurs.Name = "TextBox_Y_Conducteurs"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'TextBox_Y_Limite_Basse_JDB_Milieu
        '
        resources.ApplyResources(Me.TextBox_Y_Limite_Basse_JDB_Milieu, "TextBox_Y_Limite_Basse_JDB_Milieu")
        Me.TextBox_Y_Limite_Basse_JDB_Milieu.Name = "TextBox_Y_Limite_Basse_JDB_Milieu"
        '
        'TextBox_Y_Limite_Haute_JDB_Milieu
        '
        resources.ApplyResources(Me.TextBox_Y_Limite_Haute_JDB_Milieu, "TextBox_Y_Limite_Haute_JDB_Milieu")
        Me.TextBox_Y_Limite_Haute_JDB_Milieu.Name = "TextBox_Y_Limite_Haute_JDB_Milieu"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'TextBox_Y_hauteur_JDB_BAS
        '
        resources.ApplyResources(Me.TextBox_Y_hauteur_JDB_BAS, "TextBox_Y_hauteur_JDB_BAS")
        Me.TextBox_Y_hauteur_JDB_BAS.Name = "TextBox_Y_hauteur_JDB_BAS"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'TextBox_Y_hauteur_JDB_Milieu
        '
        resources.ApplyResources(Me.TextBox_Y_hauteur_JDB_Milieu, "TextBox_Y_hauteur_JDB_Milieu")
        Me.TextBox_Y_hauteur_JDB_Milieu.Name = "TextBox_Y_hauteur_JDB_Milieu"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'TextBox_Y_hauteur_JDB_Haut
        '
        resources.ApplyResources(Me.TextBox_Y_hauteur_JDB_Haut, "TextBox_Y_hauteur_JDB_Haut")
        Me.TextBox_Y_hauteur_JDB_Haut.Name = "TextBox_Y_hauteur_JDB_Haut"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'TextBox_Y_hauteur_max_departs
        '
        resources.ApplyResources(Me.TextBox_Y_hauteur_max_departs, "TextBox_Y_hauteur_max_departs")
        Me.TextBox_Y_hauteur_max_departs.Name = "TextBox_Y_hauteur_max_departs"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'TextBox_Y_Disjoncteur
        '
        resources.ApplyResources(Me.TextBox_Y_Disjoncteur, "TextBox_Y_Disjoncteur")
        Me.TextBox_Y_Disjoncteur.Name = "TextBox_Y_Disjoncteur"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'TextBox_larg_Folio
        '
        resources.ApplyResources(Me.TextBox_larg_Folio, "TextBox_larg_Folio")
        Me.TextBox_larg_Folio.Name = "TextBox_larg_Folio"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'TextBox_Y_hauteur_folio
        '
        resources.ApplyResources(Me.TextBox_Y_hauteur_folio, "TextBox_Y_hauteur_folio")
        Me.TextBox_Y_hauteur_folio.Name = "TextBox_Y_hauteur_folio"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'TextBox_Y_aval_Disjoncteur
        '
        resources.ApplyResources(Me.TextBox_Y_aval_Disjoncteur, "TextBox_Y_aval_Disjoncteur")
        Me.TextBox_Y_aval_Disjoncteur.Name = "TextBox_Y_aval_Disjoncteur"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'TextBox_Y_raccordement
        '
        resources.ApplyResources(Me.TextBox_Y_raccordement, "TextBox_Y_raccordement")
        Me.TextBox_Y_raccordement.Name = "TextBox_Y_raccordement"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'TextBox_Y_Hauteur_etiquette
        '
        resources.ApplyResources(Me.TextBox_Y_Hauteur_etiquette, "TextBox_Y_Hauteur_etiquette")
        Me.TextBox_Y_Hauteur_etiquette.Name = "TextBox_Y_Hauteur_etiquette"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'TextBox_Y_ETIQUETTE
        '
        resources.ApplyResources(Me.TextBox_Y_ETIQUETTE, "TextBox_Y_ETIQUETTE")
        Me.TextBox_Y_ETIQUETTE.Name = "TextBox_Y_ETIQUETTE"
        '
        'TabPage_mes_repearages
        '
        Me.TabPage_mes_repearages.Controls.Add(Me.ListBox_repere_bornes_type_2)
        Me.TabPage_mes_repearages.Controls.Add(Me.ListBox_repere_Bornes)
        Me.TabPage_mes_repearages.Controls.Add(Me.Label36)
        Me.TabPage_mes_repearages.Controls.Add(Me.Label35)
        Me.TabPage_mes_repearages.Controls.Add(Me.ListBox_repere_bobine_mx)
        Me.TabPage_mes_repearages.Controls.Add(Me.ListBox_repere_telerupteur)
        Me.TabPage_mes_repearages.Controls.Add(Me.ListBox_repere_contacteurs)
        Me.TabPage_mes_repearages.Controls.Add(Me.ListBox_REPERE_PROTECTION)
        Me.TabPage_mes_repearages.Controls.Add(Me.Label41)
        Me.TabPage_mes_repearages.Controls.Add(Me.Label39)
        Me.TabPage_mes_repearages.Controls.Add(Me.Label38)
        Me.TabPage_mes_repearages.Controls.Add(Me.Label37)
        Me.TabPage_mes_repearages.Controls.Add(Me.Label34)
        resources.ApplyResources(Me.TabPage_mes_repearages, "TabPage_mes_repearages")
        Me.TabPage_mes_repearages.Name = "TabPage_mes_repearages"
        Me.TabPage_mes_repearages.UseVisualStyleBackColor = True
        '
        'ListBox_repere_bornes_type_2
        '
        resources.ApplyResources(Me.ListBox_repere_bornes_type_2, "ListBox_repere_bornes_type_2")
        Me.ListBox_repere_bornes_type_2.FormattingEnabled = True
        Me.ListBox_repere_bornes_type_2.Items.AddRange(New Object() {resources.GetString("ListBox_repere_bornes_type_2.Items"), resources.GetString("ListBox_repere_bornes_type_2.Items1"), resources.GetString("ListBox_repere_bornes_type_2.Items2"), resources.GetString("ListBox_repere_bornes_type_2.Items3"), resources.GetString("ListBox_repere_bornes_type_2.Items4"), resources.GetString("ListBox_repere_bornes_type_2.Items5"), resources.GetString("ListBox_repere_bornes_type_2.Items6"), resources.GetString("ListBox_repere_bornes_type_2.Items7"), resources.GetString("ListBox_repere_bornes_type_2.Items8"), resources.GetString("ListBox_repere_bornes_type_2.Items9")})
        Me.ListBox_repere_bornes_type_2.Name = "ListBox_repere_bornes_type_2"
        '
        'ListBox_repere_Bornes
        '
        resources.ApplyResources(Me.ListBox_repere_Bornes, "ListBox_repere_Bornes")
        Me.ListBox_repere_Bornes.FormattingEnabled = True
        Me.ListBox_repere_Bornes.Items.AddRange(New Object() {resources.GetString("ListBox_repere_Bornes.Items"), resources.GetString("ListBox_repere_Bornes.Items1"), resources.GetString("ListBox_repere_Bornes.Items2"), resources.GetString("ListBox_repere_Bornes.Items3"), resources.GetString("ListBox_repere_Bornes.Items4"), resources.GetString("ListBox_repere_Bornes.Items5"), resources.GetString("ListBox_repere_Bornes.Items6"), resources.GetString("ListBox_repere_Bornes.Items7"), resources.GetString("ListBox_repere_Bornes.Items8"), resources.GetString("ListBox_repere_Bornes.Items9")})
        Me.ListBox_repere_Bornes.Name = "ListBox_repere_Bornes"
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'ListBox_repere_bobine_mx
        '
        resources.ApplyResources(Me.ListBox_repere_bobine_mx, "ListBox_repere_bobine_mx")
        Me.ListBox_repere_bobine_mx.FormattingEnabled = True
        Me.ListBox_repere_bobine_mx.Items.AddRange(New Object() {resources.GetString("ListBox_repere_bobine_mx.Items")})
        Me.ListBox_repere_bobine_mx.Name = "ListBox_repere_bobine_mx"
        '
        'ListBox_repere_telerupteur
        '
        resources.ApplyResources(Me.ListBox_repere_telerupteur, "ListBox_repere_telerupteur")
        Me.ListBox_repere_telerupteur.FormattingEnabled = True
        Me.ListBox_repere_telerupteur.Items.AddRange(New Object() {resources.GetString("ListBox_repere_telerupteur.Items")})
        Me.ListBox_repere_telerupteur.Name = "ListBox_repere_telerupteur"
        '
        'ListBox_repere_contacteurs
        '
        resources.ApplyResources(Me.ListBox_repere_contacteurs, "ListBox_repere_contacteurs")
        Me.ListBox_repere_contacteurs.FormattingEnabled = True
        Me.ListBox_repere_contacteurs.Items.AddRange(New Object() {resources.GetString("ListBox_repere_contacteurs.Items")})
        Me.ListBox_repere_contacteurs.Name = "ListBox_repere_contacteurs"
        '
        'ListBox_REPERE_PROTECTION
        '
        resources.ApplyResources(Me.ListBox_REPERE_PROTECTION, "ListBox_REPERE_PROTECTION")
        Me.ListBox_REPERE_PROTECTION.FormattingEnabled = True
        Me.ListBox_REPERE_PROTECTION.Items.AddRange(New Object() {resources.GetString("ListBox_REPERE_PROTECTION.Items"), resources.GetString("ListBox_REPERE_PROTECTION.Items1"), resources.GetString("ListBox_REPERE_PROTECTION.Items2"), resources.GetString("ListBox_REPERE_PROTECTION.Items3"), resources.GetString("ListBox_REPERE_PROTECTION.Items4"), resources.GetString("ListBox_REPERE_PROTECTION.Items5")})
        Me.ListBox_REPERE_PROTECTION.Name = "ListBox_REPERE_PROTECTION"
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'TabPage4
        '
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Controls.Add(Me.Label78)
        Me.TabPage4.Controls.Add(Me.Label79)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC)
        Me.TabPage4.Controls.Add(Me.Label75)
        Me.TabPage4.Controls.Add(Me.Label77)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI)
        Me.TabPage4.Controls.Add(Me.Label74)
        Me.TabPage4.Controls.Add(Me.Label73)
        Me.TabPage4.Controls.Add(Me.Label76)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI)
        Me.TabPage4.Controls.Add(Me.Label71)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Protection_Disjoncteur)
        Me.TabPage4.Controls.Add(Me.Label72)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Protection_Aucune)
        Me.TabPage4.Controls.Add(Me.Label70)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Voyant)
        Me.TabPage4.Controls.Add(Me.Label69)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Parafoudre)
        Me.TabPage4.Controls.Add(Me.Label68)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Centrale_mesure)
        Me.TabPage4.Controls.Add(Me.Label65)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Rac_Milieu_Phase_3)
        Me.TabPage4.Controls.Add(Me.Label66)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Rac_Milieu_Phase_2)
        Me.TabPage4.Controls.Add(Me.Label67)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Rac_Milieu)
        Me.TabPage4.Controls.Add(Me.Label64)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Rac_amont_phase_3)
        Me.TabPage4.Controls.Add(Me.Label63)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Rac_amont_Phase_2)
        Me.TabPage4.Controls.Add(Me.Label62)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Rac_amont)
        Me.TabPage4.Controls.Add(Me.Label61)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Compteur_aval_protection)
        Me.TabPage4.Controls.Add(Me.Label60)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_aval_protection_Aucun)
        Me.TabPage4.Controls.Add(Me.Label59)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Raccord_Gauche)
        Me.TabPage4.Controls.Add(Me.Label58)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Renvois)
        Me.TabPage4.Controls.Add(Me.Label57)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Bornes_et_BAES)
        Me.TabPage4.Controls.Add(Me.Label56)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Bornes)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_TRAVESANT_AVEC_renvoi)
        Me.TabPage4.Controls.Add(Me.Label55)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_TRAVESANT_SANS_renvoi)
        Me.TabPage4.Controls.Add(Me.Label54)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Aval_protection_SANS_renvoi)
        Me.TabPage4.Controls.Add(Me.Label53)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Aval_protection_Contacteur)
        Me.TabPage4.Controls.Add(Me.Label52)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Aval_protection_Accessoire)
        Me.TabPage4.Controls.Add(Me.Label51)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Aval_protection_et_renvoi)
        Me.TabPage4.Controls.Add(Me.Label50)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Bobine_MX)
        Me.TabPage4.Controls.Add(Me.Label49)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Interrupteur)
        Me.TabPage4.Controls.Add(Me.Label48)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE)
        Me.TabPage4.Controls.Add(Me.Label47)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_aval_arrivée)
        Me.TabPage4.Controls.Add(Me.Label46)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Arrivée)
        Me.TabPage4.Controls.Add(Me.Label45)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE)
        Me.TabPage4.Controls.Add(Me.Label44)
        Me.TabPage4.Controls.Add(Me.TextBox_Conception_Auto_Amont_traversant)
        Me.TabPage4.Controls.Add(Me.Label43)
        Me.TabPage4.Controls.Add(Me.Label42)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label78
        '
        resources.ApplyResources(Me.Label78, "Label78")
        Me.Label78.Name = "Label78"
        '
        'Label79
        '
        resources.ApplyResources(Me.Label79, "Label79")
        Me.Label79.Name = "Label79"
        '
        'TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC, "TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC")
        Me.TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC.Name = "TextBox_Conception_Auto_JDB_AMONT_ARRIVE_TNC"
        '
        'TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC, "TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC")
        Me.TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC.Name = "TextBox_Conception_Auto_JDB_AMONT_INTERRUPTEUR_TNC"
        '
        'Label75
        '
        resources.ApplyResources(Me.Label75, "Label75")
        Me.Label75.Name = "Label75"
        '
        'Label77
        '
        resources.ApplyResources(Me.Label77, "Label77")
        Me.Label77.Name = "Label77"
        '
        'TextBox_Conception_Auto_JDB_AVAL_PHASE3
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3, "TextBox_Conception_Auto_JDB_AVAL_PHASE3")
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3.Name = "TextBox_Conception_Auto_JDB_AVAL_PHASE3"
        '
        'TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI, "TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI")
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI.Name = "TextBox_Conception_Auto_JDB_AVAL_PHASE3_SANS_RENVOI"
        '
        'Label74
        '
        resources.ApplyResources(Me.Label74, "Label74")
        Me.Label74.Name = "Label74"
        '
        'Label73
        '
        resources.ApplyResources(Me.Label73, "Label73")
        Me.Label73.Name = "Label73"
        '
        'Label76
        '
        resources.ApplyResources(Me.Label76, "Label76")
        Me.Label76.Name = "Label76"
        '
        'TextBox_Conception_Auto_JDB_AVAL_PHASE2
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2, "TextBox_Conception_Auto_JDB_AVAL_PHASE2")
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2.Name = "TextBox_Conception_Auto_JDB_AVAL_PHASE2"
        '
        'TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI, "TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI")
        Me.TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI.Name = "TextBox_Conception_Auto_JDB_AVAL_PHASE2_SANS_RENVOI"
        '
        'Label71
        '
        resources.ApplyResources(Me.Label71, "Label71")
        Me.Label71.Name = "Label71"
        '
        'TextBox_Conception_Auto_Protection_Disjoncteur
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Protection_Disjoncteur, "TextBox_Conception_Auto_Protection_Disjoncteur")
        Me.TextBox_Conception_Auto_Protection_Disjoncteur.Name = "TextBox_Conception_Auto_Protection_Disjoncteur"
        '
        'Label72
        '
        resources.ApplyResources(Me.Label72, "Label72")
        Me.Label72.Name = "Label72"
        '
        'TextBox_Conception_Auto_Protection_Aucune
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Protection_Aucune, "TextBox_Conception_Auto_Protection_Aucune")
        Me.TextBox_Conception_Auto_Protection_Aucune.Name = "TextBox_Conception_Auto_Protection_Aucune"
        '
        'Label70
        '
        resources.ApplyResources(Me.Label70, "Label70")
        Me.Label70.Name = "Label70"
        '
        'TextBox_Conception_Auto_Voyant
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Voyant, "TextBox_Conception_Auto_Voyant")
        Me.TextBox_Conception_Auto_Voyant.Name = "TextBox_Conception_Auto_Voyant"
        '
        'Label69
        '
        resources.ApplyResources(Me.Label69, "Label69")
        Me.Label69.Name = "Label69"
        '
        'TextBox_Conception_Auto_Parafoudre
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Parafoudre, "TextBox_Conception_Auto_Parafoudre")
        Me.TextBox_Conception_Auto_Parafoudre.Name = "TextBox_Conception_Auto_Parafoudre"
        '
        'Label68
        '
        resources.ApplyResources(Me.Label68, "Label68")
        Me.Label68.Name = "Label68"
        '
        'TextBox_Conception_Auto_Centrale_mesure
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Centrale_mesure, "TextBox_Conception_Auto_Centrale_mesure")
        Me.TextBox_Conception_Auto_Centrale_mesure.Name = "TextBox_Conception_Auto_Centrale_mesure"
        '
        'Label65
        '
        resources.ApplyResources(Me.Label65, "Label65")
        Me.Label65.Name = "Label65"
        '
        'TextBox_Conception_Auto_Rac_Milieu_Phase_3
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Rac_Milieu_Phase_3, "TextBox_Conception_Auto_Rac_Milieu_Phase_3")
        Me.TextBox_Conception_Auto_Rac_Milieu_Phase_3.Name = "TextBox_Conception_Auto_Rac_Milieu_Phase_3"
        '
        'Label66
        '
        resources.ApplyResources(Me.Label66, "Label66")
        Me.Label66.Name = "Label66"
        '
        'TextBox_Conception_Auto_Rac_Milieu_Phase_2
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Rac_Milieu_Phase_2, "TextBox_Conception_Auto_Rac_Milieu_Phase_2")
        Me.TextBox_Conception_Auto_Rac_Milieu_Phase_2.Name = "TextBox_Conception_Auto_Rac_Milieu_Phase_2"
        '
        'Label67
        '
        resources.ApplyResources(Me.Label67, "Label67")
        Me.Label67.Name = "Label67"
        '
        'TextBox_Conception_Auto_Rac_Milieu
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Rac_Milieu, "TextBox_Conception_Auto_Rac_Milieu")
        Me.TextBox_Conception_Auto_Rac_Milieu.Name = "TextBox_Conception_Auto_Rac_Milieu"
        '
        'Label64
        '
        resources.ApplyResources(Me.Label64, "Label64")
        Me.Label64.Name = "Label64"
        '
        'TextBox_Conception_Auto_Rac_amont_phase_3
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Rac_amont_phase_3, "TextBox_Conception_Auto_Rac_amont_phase_3")
        Me.TextBox_Conception_Auto_Rac_amont_phase_3.Name = "TextBox_Conception_Auto_Rac_amont_phase_3"
        '
        'Label63
        '
        resources.ApplyResources(Me.Label63, "Label63")
        Me.Label63.Name = "Label63"
        '
        'TextBox_Conception_Auto_Rac_amont_Phase_2
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Rac_amont_Phase_2, "TextBox_Conception_Auto_Rac_amont_Phase_2")
        Me.TextBox_Conception_Auto_Rac_amont_Phase_2.Name = "TextBox_Conception_Auto_Rac_amont_Phase_2"
        '
        'Label62
        '
        resources.ApplyResources(Me.Label62, "Label62")
        Me.Label62.Name = "Label62"
        '
        'TextBox_Conception_Auto_Rac_amont
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Rac_amont, "TextBox_Conception_Auto_Rac_amont")
        Me.TextBox_Conception_Auto_Rac_amont.Name = "TextBox_Conception_Auto_Rac_amont"
        '
        'Label61
        '
        resources.ApplyResources(Me.Label61, "Label61")
        Me.Label61.Name = "Label61"
        '
        'TextBox_Conception_Auto_Compteur_aval_protection
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Compteur_aval_protection, "TextBox_Conception_Auto_Compteur_aval_protection")
        Me.TextBox_Conception_Auto_Compteur_aval_protection.Name = "TextBox_Conception_Auto_Compteur_aval_protection"
        '
        'Label60
        '
        resources.ApplyResources(Me.Label60, "Label60")
        Me.Label60.Name = "Label60"
        '
        'TextBox_Conception_Auto_aval_protection_Aucun
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_aval_protection_Aucun, "TextBox_Conception_Auto_aval_protection_Aucun")
        Me.TextBox_Conception_Auto_aval_protection_Aucun.Name = "TextBox_Conception_Auto_aval_protection_Aucun"
        '
        'Label59
        '
        resources.ApplyResources(Me.Label59, "Label59")
        Me.Label59.Name = "Label59"
        '
        'TextBox_Conception_Raccord_Gauche
        '
        resources.ApplyResources(Me.TextBox_Conception_Raccord_Gauche, "TextBox_Conception_Raccord_Gauche")
        Me.TextBox_Conception_Raccord_Gauche.Name = "TextBox_Conception_Raccord_Gauche"
        '
        'Label58
        '
        resources.ApplyResources(Me.Label58, "Label58")
        Me.Label58.Name = "Label58"
        '
        'TextBox_Conception_Auto_Renvois
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Renvois, "TextBox_Conception_Auto_Renvois")
        Me.TextBox_Conception_Auto_Renvois.Name = "TextBox_Conception_Auto_Renvois"
        '
        'Label57
        '
        resources.ApplyResources(Me.Label57, "Label57")
        Me.Label57.Name = "Label57"
        '
        'TextBox_Conception_Auto_Bornes_et_BAES
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Bornes_et_BAES, "TextBox_Conception_Auto_Bornes_et_BAES")
        Me.TextBox_Conception_Auto_Bornes_et_BAES.Name = "TextBox_Conception_Auto_Bornes_et_BAES"
        '
        'Label56
        '
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        '
        'TextBox_Conception_Auto_Bornes
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Bornes, "TextBox_Conception_Auto_Bornes")
        Me.TextBox_Conception_Auto_Bornes.Name = "TextBox_Conception_Auto_Bornes"
        '
        'TextBox_Conception_TRAVESANT_AVEC_renvoi
        '
        resources.ApplyResources(Me.TextBox_Conception_TRAVESANT_AVEC_renvoi, "TextBox_Conception_TRAVESANT_AVEC_renvoi")
        Me.TextBox_Conception_TRAVESANT_AVEC_renvoi.Name = "TextBox_Conception_TRAVESANT_AVEC_renvoi"
        '
        'Label55
        '
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        '
        'TextBox_Conception_TRAVESANT_SANS_renvoi
        '
        resources.ApplyResources(Me.TextBox_Conception_TRAVESANT_SANS_renvoi, "TextBox_Conception_TRAVESANT_SANS_renvoi")
        Me.TextBox_Conception_TRAVESANT_SANS_renvoi.Name = "TextBox_Conception_TRAVESANT_SANS_renvoi"
        '
        'Label54
        '
        resources.ApplyResources(Me.Label54, "Label54")
        Me.Label54.Name = "Label54"
        '
        'TextBox_Conception_Auto_Aval_protection_SANS_renvoi
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Aval_protection_SANS_renvoi, "TextBox_Conception_Auto_Aval_protection_SANS_renvoi")
        Me.TextBox_Conception_Auto_Aval_protection_SANS_renvoi.Name = "TextBox_Conception_Auto_Aval_protection_SANS_renvoi"
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        '
        'TextBox_Conception_Auto_Aval_protection_Contacteur
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Aval_protection_Contacteur, "TextBox_Conception_Auto_Aval_protection_Contacteur")
        Me.TextBox_Conception_Auto_Aval_protection_Contacteur.Name = "TextBox_Conception_Auto_Aval_protection_Contacteur"
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        '
        'TextBox_Conception_Auto_Aval_protection_Accessoire
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Aval_protection_Accessoire, "TextBox_Conception_Auto_Aval_protection_Accessoire")
        Me.TextBox_Conception_Auto_Aval_protection_Accessoire.Name = "TextBox_Conception_Auto_Aval_protection_Accessoire"
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        '
        'TextBox_Conception_Auto_Aval_protection_et_renvoi
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Aval_protection_et_renvoi, "TextBox_Conception_Auto_Aval_protection_et_renvoi")
        Me.TextBox_Conception_Auto_Aval_protection_et_renvoi.Name = "TextBox_Conception_Auto_Aval_protection_et_renvoi"
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        '
        'TextBox_Conception_Auto_Bobine_MX
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Bobine_MX, "TextBox_Conception_Auto_Bobine_MX")
        Me.TextBox_Conception_Auto_Bobine_MX.Name = "TextBox_Conception_Auto_Bobine_MX"
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        '
        'TextBox_Conception_Auto_Interrupteur
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Interrupteur, "TextBox_Conception_Auto_Interrupteur")
        Me.TextBox_Conception_Auto_Interrupteur.Name = "TextBox_Conception_Auto_Interrupteur"
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        '
        'TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE, "TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE")
        Me.TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE.Name = "TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE"
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        '
        'TextBox_Conception_Auto_aval_arrivée
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_aval_arrivée, "TextBox_Conception_Auto_aval_arrivée")
        Me.TextBox_Conception_Auto_aval_arrivée.Name = "TextBox_Conception_Auto_aval_arrivée"
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        '
        'TextBox_Conception_Auto_Arrivée
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Arrivée, "TextBox_Conception_Auto_Arrivée")
        Me.TextBox_Conception_Auto_Arrivée.Name = "TextBox_Conception_Auto_Arrivée"
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        '
        'TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE, "TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE")
        Me.TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE.Name = "TextBox_Conception_Auto_Amont_traversant_ACCESSOIRE"
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        '
        'TextBox_Conception_Auto_Amont_traversant
        '
        resources.ApplyResources(Me.TextBox_Conception_Auto_Amont_traversant, "TextBox_Conception_Auto_Amont_traversant")
        Me.TextBox_Conception_Auto_Amont_traversant.Name = "TextBox_Conception_Auto_Amont_traversant"
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        '
        'OpenFileDialog_DWG
        '
        resources.ApplyResources(Me.OpenFileDialog_DWG, "OpenFileDialog_DWG")
        '
        'OpenFileDialog_JPG
        '
        resources.ApplyResources(Me.OpenFileDialog_JPG, "OpenFileDialog_JPG")
        '
        'OpenFileDialog_INI
        '
        resources.ApplyResources(Me.OpenFileDialog_INI, "OpenFileDialog_INI")
        '
        'Form_Parametre_Schema
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer_Titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Parametre_Schema"
        Me.SplitContainer_Titre.Panel1.ResumeLayout(False)
        Me.SplitContainer_Titre.Panel1.PerformLayout()
        Me.SplitContainer_Titre.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Titre.ResumeLayout(False)
        Me.TabControl_DRANERO.ResumeLayout(False)
        Me.TabPage_Logo_Infos.ResumeLayout(False)
        Me.TabPage_Logo_Infos.PerformLayout()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Cartouche.ResumeLayout(False)
        Me.TabPage_Cartouche.PerformLayout()
        CType(Me.DataGridView_Cartouche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Cartouche.ResumeLayout(False)
        Me.TabPage_Indice.ResumeLayout(False)
        Me.TabPage_Indice.PerformLayout()
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Indice.ResumeLayout(False)
        Me.TabPage_Repererage.ResumeLayout(False)
        Me.TabPage_Repererage.PerformLayout()
        CType(Me.DataGridView_Repere, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Attributs.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.NumericUpDown_Pourcentage_Fenetres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_JDB_PTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_debut_Reperage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Mon_Model.ResumeLayout(False)
        Me.TabPage_Mon_Model.PerformLayout()
        Me.TabPage_mes_repearages.ResumeLayout(False)
        Me.TabPage_mes_repearages.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
