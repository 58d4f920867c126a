<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Dialog_Interface_jalrinia_concet
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dialog_Interface_jalrinia_concet))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel_déposer = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label_glisser_deposer_plans = New System.Windows.Forms.Label()
        Me.DataGridView_Liste_fichier_excel = New System.Windows.Forms.DataGridView()
        Me.Column_Sup = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Nom_fichier_excel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Nom_fichier_Génerer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Path_Excel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Path_DWG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Ouvrir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Anlayser = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Button_ouvrir_excel = New System.Windows.Forms.Button()
        Me.Label_texte_creation_model = New System.Windows.Forms.Label()
        Me.RichTextBox_Info_Commande_1 = New System.Windows.Forms.RichTextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridView_jalrinia = New System.Windows.Forms.DataGridView()
        Me.Column_JALRINIA_Raccordement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Type_Ligne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Nom_JALRINIA_depart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Type_cable = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Cable = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Puissance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Longueur = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Commentaire = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Type_de_protection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Protection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Repere_protection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Calibre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Différentiel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Type_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Type_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Aval_protection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Texte_aval_protection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_Accessoire_Protection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Texte_accessoire_protection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Raccordement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_texte_Raccordement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_PE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_FOLIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_JALRINIA_POSITION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Tailes_colonne = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TextBox_Reseau = New System.Windows.Forms.TextBox()
        Me.Label43aaa = New System.Windows.Forms.Label()
        Me.TextBox_description_indice = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox_Arrivée_commentaire = New System.Windows.Forms.TextBox()
        Me.TextBox_nom_coffret = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox_Arrivée_longueur = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_description = New System.Windows.Forms.TextBox()
        Me.TextBox_origine = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_type_cable = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_cable = New System.Windows.Forms.TextBox()
        Me.TextBox_Arrivée_puissance = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox_sous_titre_plan = New System.Windows.Forms.TextBox()
        Me.TextBox_sous_titre_affaire = New System.Windows.Forms.TextBox()
        Me.TextBox_nom_service_client = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox_regime_neutre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox_nom_societe = New System.Windows.Forms.TextBox()
        Me.TextBox_Adresse = New System.Windows.Forms.TextBox()
        Me.TextBox_Code_postal_et_ville = New System.Windows.Forms.TextBox()
        Me.TextBox_Contact = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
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
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label_Version = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Button_definir_path = New System.Windows.Forms.Button()
        Me.Label_mon_fichier_DWG = New System.Windows.Forms.Label()
        Me.OpenFileDialog_Excel_XLSX = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        Me.PictureBox_Logo = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog_Excel_XLSX = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel_déposer.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_Liste_fichier_excel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView_jalrinia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip6.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(61, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(255, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Liste des fichier EXCEL ( Glisser/ Déposer )"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(5, 81)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1203, 525)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Panel_déposer)
        Me.TabPage1.Controls.Add(Me.DataGridView_Liste_fichier_excel)
        Me.TabPage1.Controls.Add(Me.Button_ouvrir_excel)
        Me.TabPage1.Controls.Add(Me.Label_texte_creation_model)
        Me.TabPage1.Controls.Add(Me.RichTextBox_Info_Commande_1)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1195, 499)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "GENERER"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(947, 57)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(212, 23)
        Me.Button4.TabIndex = 159
        Me.Button4.Text = "Ajouter Fichiers"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Panel_déposer
        '
        Me.Panel_déposer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_déposer.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel_déposer.Controls.Add(Me.PictureBox1)
        Me.Panel_déposer.Controls.Add(Me.Label_glisser_deposer_plans)
        Me.Panel_déposer.Location = New System.Drawing.Point(453, 107)
        Me.Panel_déposer.Name = "Panel_déposer"
        Me.Panel_déposer.Size = New System.Drawing.Size(323, 180)
        Me.Panel_déposer.TabIndex = 158
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(99, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(136, 126)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label_glisser_deposer_plans
        '
        Me.Label_glisser_deposer_plans.AutoSize = True
        Me.Label_glisser_deposer_plans.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_glisser_deposer_plans.Location = New System.Drawing.Point(3, 0)
        Me.Label_glisser_deposer_plans.Name = "Label_glisser_deposer_plans"
        Me.Label_glisser_deposer_plans.Size = New System.Drawing.Size(487, 25)
        Me.Label_glisser_deposer_plans.TabIndex = 0
        Me.Label_glisser_deposer_plans.Text = "Créer un fichier EXCEL MODEL à compléter :"
        '
        'DataGridView_Liste_fichier_excel
        '
        Me.DataGridView_Liste_fichier_excel.AllowDrop = True
        Me.DataGridView_Liste_fichier_excel.AllowUserToAddRows = False
        Me.DataGridView_Liste_fichier_excel.AllowUserToResizeColumns = False
        Me.DataGridView_Liste_fichier_excel.AllowUserToResizeRows = False
        Me.DataGridView_Liste_fichier_excel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView_Liste_fichier_excel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Liste_fichier_excel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Sup, Me.Column_Nom_fichier_excel, Me.Column_Nom_fichier_Génerer, Me.Column_Path_Excel, Me.Column_Path_DWG, Me.Column_Ouvrir, Me.Column_Anlayser})
        Me.DataGridView_Liste_fichier_excel.Location = New System.Drawing.Point(64, 86)
        Me.DataGridView_Liste_fichier_excel.Name = "DataGridView_Liste_fichier_excel"
        Me.DataGridView_Liste_fichier_excel.RowHeadersVisible = False
        Me.DataGridView_Liste_fichier_excel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_Liste_fichier_excel.Size = New System.Drawing.Size(1095, 201)
        Me.DataGridView_Liste_fichier_excel.TabIndex = 84
        '
        'Column_Sup
        '
        Me.Column_Sup.FillWeight = 40.0!
        Me.Column_Sup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Column_Sup.HeaderText = "Sup."
        Me.Column_Sup.Name = "Column_Sup"
        Me.Column_Sup.Text = "X"
        Me.Column_Sup.ToolTipText = "X"
        Me.Column_Sup.UseColumnTextForButtonValue = True
        Me.Column_Sup.Width = 40
        '
        'Column_Nom_fichier_excel
        '
        Me.Column_Nom_fichier_excel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column_Nom_fichier_excel.HeaderText = "Nom du fichier"
        Me.Column_Nom_fichier_excel.Name = "Column_Nom_fichier_excel"
        '
        'Column_Nom_fichier_Génerer
        '
        Me.Column_Nom_fichier_Génerer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column_Nom_fichier_Génerer.HeaderText = "Nom DWG Génerer"
        Me.Column_Nom_fichier_Génerer.Name = "Column_Nom_fichier_Génerer"
        Me.Column_Nom_fichier_Génerer.ReadOnly = True
        '
        'Column_Path_Excel
        '
        Me.Column_Path_Excel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Path_Excel.HeaderText = "Path"
        Me.Column_Path_Excel.Name = "Column_Path_Excel"
        Me.Column_Path_Excel.ReadOnly = True
        Me.Column_Path_Excel.Visible = False
        '
        'Column_Path_DWG
        '
        Me.Column_Path_DWG.HeaderText = "Column_Path_DWG"
        Me.Column_Path_DWG.Name = "Column_Path_DWG"
        Me.Column_Path_DWG.Visible = False
        '
        'Column_Ouvrir
        '
        Me.Column_Ouvrir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Ouvrir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Column_Ouvrir.HeaderText = "Ouvrir"
        Me.Column_Ouvrir.Name = "Column_Ouvrir"
        Me.Column_Ouvrir.Text = "Ouvrir"
        Me.Column_Ouvrir.ToolTipText = "Ouvrir"
        Me.Column_Ouvrir.UseColumnTextForButtonValue = True
        '
        'Column_Anlayser
        '
        Me.Column_Anlayser.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Anlayser.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Column_Anlayser.HeaderText = "Analyser"
        Me.Column_Anlayser.Name = "Column_Anlayser"
        Me.Column_Anlayser.Text = "Analyser"
        Me.Column_Anlayser.ToolTipText = "Analyser"
        Me.Column_Anlayser.UseColumnTextForButtonValue = True
        '
        'Button_ouvrir_excel
        '
        Me.Button_ouvrir_excel.Location = New System.Drawing.Point(310, 23)
        Me.Button_ouvrir_excel.Name = "Button_ouvrir_excel"
        Me.Button_ouvrir_excel.Size = New System.Drawing.Size(212, 23)
        Me.Button_ouvrir_excel.TabIndex = 83
        Me.Button_ouvrir_excel.Text = "Créer"
        Me.Button_ouvrir_excel.UseVisualStyleBackColor = True
        '
        'Label_texte_creation_model
        '
        Me.Label_texte_creation_model.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_texte_creation_model.AutoSize = True
        Me.Label_texte_creation_model.Location = New System.Drawing.Point(61, 28)
        Me.Label_texte_creation_model.Name = "Label_texte_creation_model"
        Me.Label_texte_creation_model.Size = New System.Drawing.Size(220, 13)
        Me.Label_texte_creation_model.TabIndex = 82
        Me.Label_texte_creation_model.Text = "Créer un fichier EXCEL MODEL à compléter :"
        '
        'RichTextBox_Info_Commande_1
        '
        Me.RichTextBox_Info_Commande_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_Info_Commande_1.BackColor = System.Drawing.SystemColors.Menu
        Me.RichTextBox_Info_Commande_1.Location = New System.Drawing.Point(6, 391)
        Me.RichTextBox_Info_Commande_1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RichTextBox_Info_Commande_1.Name = "RichTextBox_Info_Commande_1"
        Me.RichTextBox_Info_Commande_1.Size = New System.Drawing.Size(1183, 103)
        Me.RichTextBox_Info_Commande_1.TabIndex = 81
        Me.RichTextBox_Info_Commande_1.Text = "Informations EXECUTION  :" & Global.Microsoft.VisualBasic.ChrW(10) & "////////////////" &
    "// En Attente ////////////////// "
        '
        'Button2
        '
        Me.Button2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.PaleGreen
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(417, 304)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(403, 35)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "GENERER"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridView_jalrinia)
        Me.TabPage2.Controls.Add(Me.ToolStrip6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1195, 499)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tableau EXCEL"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridView_jalrinia
        '
        Me.DataGridView_jalrinia.AllowUserToAddRows = False
        Me.DataGridView_jalrinia.AllowUserToDeleteRows = False
        Me.DataGridView_jalrinia.AllowUserToResizeColumns = False
        Me.DataGridView_jalrinia.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DataGridView_jalrinia.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_jalrinia.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView_jalrinia.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_jalrinia.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_JALRINIA_Raccordement, Me.Column_JALRINIA_Type_Ligne, Me.Column_JALRINIA_Nom_JALRINIA_depart, Me.Column_JALRINIA_Description, Me.Column_JALRINIA_Type_cable, Me.Column_JALRINIA_Cable, Me.Column_JALRINIA_Puissance, Me.Column_JALRINIA_Longueur, Me.Column_JALRINIA_Commentaire, Me.Column_JALRINIA_Type_de_protection, Me.Column_JALRINIA_Protection, Me.Column_Repere_protection, Me.Column_JALRINIA_Calibre, Me.Column_JALRINIA_Différentiel, Me.Column_JALRINIA_Type, Me.Column_JALRINIA_Type_2, Me.Column_JALRINIA_Type_3, Me.Column_JALRINIA_Aval_protection, Me.Column_Texte_aval_protection, Me.Column_JALRINIA_Accessoire_Protection, Me.Column_Texte_accessoire_protection, Me.Column_Raccordement, Me.Column_texte_Raccordement, Me.Column_PE, Me.Column_JALRINIA_FOLIO, Me.Column_JALRINIA_POSITION})
        Me.DataGridView_jalrinia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_jalrinia.Location = New System.Drawing.Point(3, 30)
        Me.DataGridView_jalrinia.Name = "DataGridView_jalrinia"
        Me.DataGridView_jalrinia.ReadOnly = True
        Me.DataGridView_jalrinia.RowHeadersVisible = False
        Me.DataGridView_jalrinia.Size = New System.Drawing.Size(1189, 466)
        Me.DataGridView_jalrinia.TabIndex = 156
        '
        'Column_JALRINIA_Raccordement
        '
        Me.Column_JALRINIA_Raccordement.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_JALRINIA_Raccordement.FillWeight = 300.0!
        Me.Column_JALRINIA_Raccordement.HeaderText = "Raccordement"
        Me.Column_JALRINIA_Raccordement.Name = "Column_JALRINIA_Raccordement"
        Me.Column_JALRINIA_Raccordement.ReadOnly = True
        Me.Column_JALRINIA_Raccordement.Width = 300
        '
        'Column_JALRINIA_Type_Ligne
        '
        Me.Column_JALRINIA_Type_Ligne.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column_JALRINIA_Type_Ligne.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column_JALRINIA_Type_Ligne.FillWeight = 300.0!
        Me.Column_JALRINIA_Type_Ligne.HeaderText = "Type_ligne"
        Me.Column_JALRINIA_Type_Ligne.Name = "Column_JALRINIA_Type_Ligne"
        Me.Column_JALRINIA_Type_Ligne.ReadOnly = True
        Me.Column_JALRINIA_Type_Ligne.Width = 300
        '
        'Column_JALRINIA_Nom_JALRINIA_depart
        '
        Me.Column_JALRINIA_Nom_JALRINIA_depart.HeaderText = "Repère"
        Me.Column_JALRINIA_Nom_JALRINIA_depart.Name = "Column_JALRINIA_Nom_JALRINIA_depart"
        Me.Column_JALRINIA_Nom_JALRINIA_depart.ReadOnly = True
        '
        'Column_JALRINIA_Description
        '
        Me.Column_JALRINIA_Description.HeaderText = "Description"
        Me.Column_JALRINIA_Description.Name = "Column_JALRINIA_Description"
        Me.Column_JALRINIA_Description.ReadOnly = True
        '
        'Column_JALRINIA_Type_cable
        '
        Me.Column_JALRINIA_Type_cable.HeaderText = "Type_cable"
        Me.Column_JALRINIA_Type_cable.Name = "Column_JALRINIA_Type_cable"
        Me.Column_JALRINIA_Type_cable.ReadOnly = True
        '
        'Column_JALRINIA_Cable
        '
        Me.Column_JALRINIA_Cable.HeaderText = "Cable"
        Me.Column_JALRINIA_Cable.Name = "Column_JALRINIA_Cable"
        Me.Column_JALRINIA_Cable.ReadOnly = True
        '
        'Column_JALRINIA_Puissance
        '
        Me.Column_JALRINIA_Puissance.HeaderText = "Puissance"
        Me.Column_JALRINIA_Puissance.Name = "Column_JALRINIA_Puissance"
        Me.Column_JALRINIA_Puissance.ReadOnly = True
        '
        'Column_JALRINIA_Longueur
        '
        Me.Column_JALRINIA_Longueur.HeaderText = "Longueur"
        Me.Column_JALRINIA_Longueur.Name = "Column_JALRINIA_Longueur"
        Me.Column_JALRINIA_Longueur.ReadOnly = True
        '
        'Column_JALRINIA_Commentaire
        '
        Me.Column_JALRINIA_Commentaire.HeaderText = "Commentaire"
        Me.Column_JALRINIA_Commentaire.Name = "Column_JALRINIA_Commentaire"
        Me.Column_JALRINIA_Commentaire.ReadOnly = True
        '
        'Column_JALRINIA_Type_de_protection
        '
        Me.Column_JALRINIA_Type_de_protection.HeaderText = "Type_de_protection"
        Me.Column_JALRINIA_Type_de_protection.Name = "Column_JALRINIA_Type_de_protection"
        Me.Column_JALRINIA_Type_de_protection.ReadOnly = True
        '
        'Column_JALRINIA_Protection
        '
        Me.Column_JALRINIA_Protection.HeaderText = "Protection"
        Me.Column_JALRINIA_Protection.Name = "Column_JALRINIA_Protection"
        Me.Column_JALRINIA_Protection.ReadOnly = True
        '
        'Column_Repere_protection
        '
        Me.Column_Repere_protection.HeaderText = "Repère Prot."
        Me.Column_Repere_protection.Name = "Column_Repere_protection"
        Me.Column_Repere_protection.ReadOnly = True
        '
        'Column_JALRINIA_Calibre
        '
        Me.Column_JALRINIA_Calibre.HeaderText = "Calibre"
        Me.Column_JALRINIA_Calibre.Name = "Column_JALRINIA_Calibre"
        Me.Column_JALRINIA_Calibre.ReadOnly = True
        '
        'Column_JALRINIA_Différentiel
        '
        Me.Column_JALRINIA_Différentiel.HeaderText = "Différentiel"
        Me.Column_JALRINIA_Différentiel.Name = "Column_JALRINIA_Différentiel"
        Me.Column_JALRINIA_Différentiel.ReadOnly = True
        '
        'Column_JALRINIA_Type
        '
        Me.Column_JALRINIA_Type.HeaderText = "Type"
        Me.Column_JALRINIA_Type.Name = "Column_JALRINIA_Type"
        Me.Column_JALRINIA_Type.ReadOnly = True
        '
        'Column_JALRINIA_Type_2
        '
        Me.Column_JALRINIA_Type_2.HeaderText = "Type 2"
        Me.Column_JALRINIA_Type_2.Name = "Column_JALRINIA_Type_2"
        Me.Column_JALRINIA_Type_2.ReadOnly = True
        '
        'Column_JALRINIA_Type_3
        '
        Me.Column_JALRINIA_Type_3.HeaderText = "Type 3"
        Me.Column_JALRINIA_Type_3.Name = "Column_JALRINIA_Type_3"
        Me.Column_JALRINIA_Type_3.ReadOnly = True
        '
        'Column_JALRINIA_Aval_protection
        '
        Me.Column_JALRINIA_Aval_protection.HeaderText = "Aval protection"
        Me.Column_JALRINIA_Aval_protection.Name = "Column_JALRINIA_Aval_protection"
        Me.Column_JALRINIA_Aval_protection.ReadOnly = True
        '
        'Column_Texte_aval_protection
        '
        Me.Column_Texte_aval_protection.HeaderText = "← Texte"
        Me.Column_Texte_aval_protection.Name = "Column_Texte_aval_protection"
        Me.Column_Texte_aval_protection.ReadOnly = True
        '
        'Column_JALRINIA_Accessoire_Protection
        '
        Me.Column_JALRINIA_Accessoire_Protection.HeaderText = "Accessoire Protection"
        Me.Column_JALRINIA_Accessoire_Protection.Name = "Column_JALRINIA_Accessoire_Protection"
        Me.Column_JALRINIA_Accessoire_Protection.ReadOnly = True
        '
        'Column_Texte_accessoire_protection
        '
        Me.Column_Texte_accessoire_protection.HeaderText = "← Texte."
        Me.Column_Texte_accessoire_protection.Name = "Column_Texte_accessoire_protection"
        Me.Column_Texte_accessoire_protection.ReadOnly = True
        '
        'Column_Raccordement
        '
        Me.Column_Raccordement.HeaderText = "Raccordement"
        Me.Column_Raccordement.Name = "Column_Raccordement"
        Me.Column_Raccordement.ReadOnly = True
        '
        'Column_texte_Raccordement
        '
        Me.Column_texte_Raccordement.HeaderText = "← Texte.."
        Me.Column_texte_Raccordement.Name = "Column_texte_Raccordement"
        Me.Column_texte_Raccordement.ReadOnly = True
        '
        'Column_PE
        '
        Me.Column_PE.HeaderText = "PE"
        Me.Column_PE.Name = "Column_PE"
        Me.Column_PE.ReadOnly = True
        '
        'Column_JALRINIA_FOLIO
        '
        Me.Column_JALRINIA_FOLIO.HeaderText = "FOLIO"
        Me.Column_JALRINIA_FOLIO.Name = "Column_JALRINIA_FOLIO"
        Me.Column_JALRINIA_FOLIO.ReadOnly = True
        '
        'Column_JALRINIA_POSITION
        '
        Me.Column_JALRINIA_POSITION.HeaderText = "POSITION"
        Me.Column_JALRINIA_POSITION.Name = "Column_JALRINIA_POSITION"
        Me.Column_JALRINIA_POSITION.ReadOnly = True
        '
        'ToolStrip6
        '
        Me.ToolStrip6.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStrip6.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip6.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.ToolStripButton_Tailes_colonne, Me.ToolStripSeparator3})
        Me.ToolStrip6.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Size = New System.Drawing.Size(1189, 27)
        Me.ToolStrip6.TabIndex = 155
        Me.ToolStrip6.Text = "ffff"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripButton_Tailes_colonne
        '
        Me.ToolStripButton_Tailes_colonne.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripButton_Tailes_colonne.Image = CType(resources.GetObject("ToolStripButton_Tailes_colonne.Image"), System.Drawing.Image)
        Me.ToolStripButton_Tailes_colonne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Tailes_colonne.Name = "ToolStripButton_Tailes_colonne"
        Me.ToolStripButton_Tailes_colonne.Size = New System.Drawing.Size(86, 24)
        Me.ToolStripButton_Tailes_colonne.Tag = "Tailles colonnes"
        Me.ToolStripButton_Tailes_colonne.Text = "Tailles Col."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.TextBox_Reseau)
        Me.TabPage3.Controls.Add(Me.Label43aaa)
        Me.TabPage3.Controls.Add(Me.TextBox_description_indice)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.TextBox_Arrivée_commentaire)
        Me.TabPage3.Controls.Add(Me.TextBox_nom_coffret)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.TextBox_Arrivée_longueur)
        Me.TabPage3.Controls.Add(Me.TextBox_Arrivée_description)
        Me.TabPage3.Controls.Add(Me.TextBox_origine)
        Me.TabPage3.Controls.Add(Me.TextBox_Arrivée_type_cable)
        Me.TabPage3.Controls.Add(Me.TextBox_Arrivée_cable)
        Me.TabPage3.Controls.Add(Me.TextBox_Arrivée_puissance)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.TextBox_sous_titre_plan)
        Me.TabPage3.Controls.Add(Me.TextBox_sous_titre_affaire)
        Me.TabPage3.Controls.Add(Me.TextBox_nom_service_client)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.TextBox_regime_neutre)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.TextBox_nom_societe)
        Me.TabPage3.Controls.Add(Me.TextBox_Adresse)
        Me.TabPage3.Controls.Add(Me.TextBox_Code_postal_et_ville)
        Me.TabPage3.Controls.Add(Me.TextBox_Contact)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label28)
        Me.TabPage3.Controls.Add(Me.Label29)
        Me.TabPage3.Controls.Add(Me.Label30)
        Me.TabPage3.Controls.Add(Me.TextBox_IK2)
        Me.TabPage3.Controls.Add(Me.Label33)
        Me.TabPage3.Controls.Add(Me.TextBox_IK1)
        Me.TabPage3.Controls.Add(Me.Label32)
        Me.TabPage3.Controls.Add(Me.TextBox_approuvé_par)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.TextBox_verifier_par)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.TextBox_Dessine_par)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.TextBox_numero_affaire)
        Me.TabPage3.Controls.Add(Me.TextBox_nom_client)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.TextBox_titre_affaire)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.TextBox_titre_plan)
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.TextBox_numero_plan)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1195, 499)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "CARTOUCHE"
        '
        'TextBox_Reseau
        '
        Me.TextBox_Reseau.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Reseau.Enabled = False
        Me.TextBox_Reseau.Location = New System.Drawing.Point(170, 414)
        Me.TextBox_Reseau.Name = "TextBox_Reseau"
        Me.TextBox_Reseau.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Reseau.TabIndex = 360
        '
        'Label43aaa
        '
        Me.Label43aaa.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label43aaa.AutoSize = True
        Me.Label43aaa.Enabled = False
        Me.Label43aaa.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label43aaa.Location = New System.Drawing.Point(44, 417)
        Me.Label43aaa.Name = "Label43aaa"
        Me.Label43aaa.Size = New System.Drawing.Size(44, 13)
        Me.Label43aaa.TabIndex = 359
        Me.Label43aaa.Text = "Réseau"
        '
        'TextBox_description_indice
        '
        Me.TextBox_description_indice.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_description_indice.Enabled = False
        Me.TextBox_description_indice.Location = New System.Drawing.Point(809, 118)
        Me.TextBox_description_indice.Name = "TextBox_description_indice"
        Me.TextBox_description_indice.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_description_indice.TabIndex = 339
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label18.AutoSize = True
        Me.Label18.Enabled = False
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(686, 121)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 13)
        Me.Label18.TabIndex = 338
        Me.Label18.Text = "Description Indice"
        '
        'TextBox_Arrivée_commentaire
        '
        Me.TextBox_Arrivée_commentaire.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Arrivée_commentaire.Enabled = False
        Me.TextBox_Arrivée_commentaire.Location = New System.Drawing.Point(809, 411)
        Me.TextBox_Arrivée_commentaire.Name = "TextBox_Arrivée_commentaire"
        Me.TextBox_Arrivée_commentaire.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Arrivée_commentaire.TabIndex = 337
        '
        'TextBox_nom_coffret
        '
        Me.TextBox_nom_coffret.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_nom_coffret.Enabled = False
        Me.TextBox_nom_coffret.Location = New System.Drawing.Point(809, 262)
        Me.TextBox_nom_coffret.Name = "TextBox_nom_coffret"
        Me.TextBox_nom_coffret.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_nom_coffret.TabIndex = 336
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(686, 265)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 13)
        Me.Label17.TabIndex = 335
        Me.Label17.Text = "Nom du coffret"
        '
        'TextBox_Arrivée_longueur
        '
        Me.TextBox_Arrivée_longueur.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Arrivée_longueur.Enabled = False
        Me.TextBox_Arrivée_longueur.Location = New System.Drawing.Point(809, 362)
        Me.TextBox_Arrivée_longueur.Name = "TextBox_Arrivée_longueur"
        Me.TextBox_Arrivée_longueur.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Arrivée_longueur.TabIndex = 334
        '
        'TextBox_Arrivée_description
        '
        Me.TextBox_Arrivée_description.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Arrivée_description.Enabled = False
        Me.TextBox_Arrivée_description.Location = New System.Drawing.Point(809, 288)
        Me.TextBox_Arrivée_description.Name = "TextBox_Arrivée_description"
        Me.TextBox_Arrivée_description.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Arrivée_description.TabIndex = 333
        '
        'TextBox_origine
        '
        Me.TextBox_origine.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_origine.Enabled = False
        Me.TextBox_origine.Location = New System.Drawing.Point(170, 384)
        Me.TextBox_origine.Name = "TextBox_origine"
        Me.TextBox_origine.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_origine.TabIndex = 332
        '
        'TextBox_Arrivée_type_cable
        '
        Me.TextBox_Arrivée_type_cable.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Arrivée_type_cable.Enabled = False
        Me.TextBox_Arrivée_type_cable.Location = New System.Drawing.Point(809, 312)
        Me.TextBox_Arrivée_type_cable.Name = "TextBox_Arrivée_type_cable"
        Me.TextBox_Arrivée_type_cable.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Arrivée_type_cable.TabIndex = 329
        '
        'TextBox_Arrivée_cable
        '
        Me.TextBox_Arrivée_cable.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Arrivée_cable.Enabled = False
        Me.TextBox_Arrivée_cable.Location = New System.Drawing.Point(809, 338)
        Me.TextBox_Arrivée_cable.Name = "TextBox_Arrivée_cable"
        Me.TextBox_Arrivée_cable.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Arrivée_cable.TabIndex = 330
        '
        'TextBox_Arrivée_puissance
        '
        Me.TextBox_Arrivée_puissance.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Arrivée_puissance.Enabled = False
        Me.TextBox_Arrivée_puissance.Location = New System.Drawing.Point(809, 387)
        Me.TextBox_Arrivée_puissance.Name = "TextBox_Arrivée_puissance"
        Me.TextBox_Arrivée_puissance.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Arrivée_puissance.TabIndex = 331
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label16.AutoSize = True
        Me.Label16.Enabled = False
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(686, 414)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 13)
        Me.Label16.TabIndex = 328
        Me.Label16.Text = "Arrivée Commentaire"
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label15.AutoSize = True
        Me.Label15.Enabled = False
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(686, 390)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 327
        Me.Label15.Text = "Arrivée Puissance"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label14.AutoSize = True
        Me.Label14.Enabled = False
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(686, 365)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 13)
        Me.Label14.TabIndex = 326
        Me.Label14.Text = "Arrivée Longueur"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label13.AutoSize = True
        Me.Label13.Enabled = False
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(686, 341)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 325
        Me.Label13.Text = "Arrivée Cable"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(686, 315)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 13)
        Me.Label8.TabIndex = 324
        Me.Label8.Text = "Arrivée type de câble"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label9.AutoSize = True
        Me.Label9.Enabled = False
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(686, 291)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 323
        Me.Label9.Text = "Arrivée description"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(44, 387)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 322
        Me.Label12.Text = "Origine"
        '
        'TextBox_sous_titre_plan
        '
        Me.TextBox_sous_titre_plan.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_sous_titre_plan.Enabled = False
        Me.TextBox_sous_titre_plan.Location = New System.Drawing.Point(170, 300)
        Me.TextBox_sous_titre_plan.Name = "TextBox_sous_titre_plan"
        Me.TextBox_sous_titre_plan.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_sous_titre_plan.TabIndex = 321
        '
        'TextBox_sous_titre_affaire
        '
        Me.TextBox_sous_titre_affaire.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_sous_titre_affaire.Enabled = False
        Me.TextBox_sous_titre_affaire.Location = New System.Drawing.Point(170, 216)
        Me.TextBox_sous_titre_affaire.Name = "TextBox_sous_titre_affaire"
        Me.TextBox_sous_titre_affaire.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_sous_titre_affaire.TabIndex = 320
        '
        'TextBox_nom_service_client
        '
        Me.TextBox_nom_service_client.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_nom_service_client.Enabled = False
        Me.TextBox_nom_service_client.Location = New System.Drawing.Point(170, 188)
        Me.TextBox_nom_service_client.Name = "TextBox_nom_service_client"
        Me.TextBox_nom_service_client.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_nom_service_client.TabIndex = 319
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(44, 303)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 13)
        Me.Label7.TabIndex = 318
        Me.Label7.Text = "Sous titre plan"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(44, 219)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 317
        Me.Label6.Text = "Sous Titre affaire"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(44, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 316
        Me.Label5.Text = "Service Client"
        '
        'TextBox_regime_neutre
        '
        Me.TextBox_regime_neutre.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_regime_neutre.Enabled = False
        Me.TextBox_regime_neutre.Location = New System.Drawing.Point(809, 76)
        Me.TextBox_regime_neutre.Name = "TextBox_regime_neutre"
        Me.TextBox_regime_neutre.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_regime_neutre.TabIndex = 315
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(686, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 314
        Me.Label2.Text = "Régime"
        '
        'TextBox_nom_societe
        '
        Me.TextBox_nom_societe.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_nom_societe.Enabled = False
        Me.TextBox_nom_societe.Location = New System.Drawing.Point(170, 20)
        Me.TextBox_nom_societe.Name = "TextBox_nom_societe"
        Me.TextBox_nom_societe.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_nom_societe.TabIndex = 310
        '
        'TextBox_Adresse
        '
        Me.TextBox_Adresse.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Adresse.Enabled = False
        Me.TextBox_Adresse.Location = New System.Drawing.Point(170, 48)
        Me.TextBox_Adresse.Name = "TextBox_Adresse"
        Me.TextBox_Adresse.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Adresse.TabIndex = 311
        '
        'TextBox_Code_postal_et_ville
        '
        Me.TextBox_Code_postal_et_ville.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Code_postal_et_ville.Enabled = False
        Me.TextBox_Code_postal_et_ville.Location = New System.Drawing.Point(170, 76)
        Me.TextBox_Code_postal_et_ville.Name = "TextBox_Code_postal_et_ville"
        Me.TextBox_Code_postal_et_ville.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Code_postal_et_ville.TabIndex = 312
        '
        'TextBox_Contact
        '
        Me.TextBox_Contact.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Contact.Enabled = False
        Me.TextBox_Contact.Location = New System.Drawing.Point(170, 104)
        Me.TextBox_Contact.Name = "TextBox_Contact"
        Me.TextBox_Contact.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Contact.TabIndex = 313
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label11.AutoSize = True
        Me.Label11.Enabled = False
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(44, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(117, 13)
        Me.Label11.TabIndex = 306
        Me.Label11.Text = "Nom de votre société : "
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label28.AutoSize = True
        Me.Label28.Enabled = False
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(44, 107)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 13)
        Me.Label28.TabIndex = 309
        Me.Label28.Text = "Contact : "
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label29.AutoSize = True
        Me.Label29.Enabled = False
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label29.Location = New System.Drawing.Point(44, 79)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(102, 13)
        Me.Label29.TabIndex = 308
        Me.Label29.Text = "Code postal et ville :"
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label30.AutoSize = True
        Me.Label30.Enabled = False
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(44, 51)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(54, 13)
        Me.Label30.TabIndex = 307
        Me.Label30.Text = "Adresse : "
        '
        'TextBox_IK2
        '
        Me.TextBox_IK2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_IK2.Enabled = False
        Me.TextBox_IK2.Location = New System.Drawing.Point(809, 35)
        Me.TextBox_IK2.Name = "TextBox_IK2"
        Me.TextBox_IK2.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_IK2.TabIndex = 305
        '
        'Label33
        '
        Me.Label33.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label33.AutoSize = True
        Me.Label33.Enabled = False
        Me.Label33.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label33.Location = New System.Drawing.Point(686, 38)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(74, 13)
        Me.Label33.TabIndex = 304
        Me.Label33.Text = "Icc IK2/3 max"
        '
        'TextBox_IK1
        '
        Me.TextBox_IK1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_IK1.Enabled = False
        Me.TextBox_IK1.Location = New System.Drawing.Point(809, 15)
        Me.TextBox_IK1.Name = "TextBox_IK1"
        Me.TextBox_IK1.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_IK1.TabIndex = 303
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label32.AutoSize = True
        Me.Label32.Enabled = False
        Me.Label32.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label32.Location = New System.Drawing.Point(686, 18)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(63, 13)
        Me.Label32.TabIndex = 302
        Me.Label32.Text = "Icc IK1 max"
        '
        'TextBox_approuvé_par
        '
        Me.TextBox_approuvé_par.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_approuvé_par.Enabled = False
        Me.TextBox_approuvé_par.Location = New System.Drawing.Point(809, 194)
        Me.TextBox_approuvé_par.Name = "TextBox_approuvé_par"
        Me.TextBox_approuvé_par.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_approuvé_par.TabIndex = 301
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(686, 197)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 13)
        Me.Label10.TabIndex = 300
        Me.Label10.Text = "Approuvé par :"
        '
        'TextBox_verifier_par
        '
        Me.TextBox_verifier_par.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_verifier_par.Enabled = False
        Me.TextBox_verifier_par.Location = New System.Drawing.Point(809, 168)
        Me.TextBox_verifier_par.Name = "TextBox_verifier_par"
        Me.TextBox_verifier_par.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_verifier_par.TabIndex = 299
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(686, 171)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 298
        Me.Label4.Text = "Vérifié par :"
        '
        'TextBox_Dessine_par
        '
        Me.TextBox_Dessine_par.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Dessine_par.Enabled = False
        Me.TextBox_Dessine_par.Location = New System.Drawing.Point(809, 142)
        Me.TextBox_Dessine_par.Name = "TextBox_Dessine_par"
        Me.TextBox_Dessine_par.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_Dessine_par.TabIndex = 297
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(686, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 296
        Me.Label3.Text = "Déssiné par :"
        '
        'TextBox_numero_affaire
        '
        Me.TextBox_numero_affaire.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_numero_affaire.Enabled = False
        Me.TextBox_numero_affaire.Location = New System.Drawing.Point(170, 132)
        Me.TextBox_numero_affaire.Name = "TextBox_numero_affaire"
        Me.TextBox_numero_affaire.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_numero_affaire.TabIndex = 291
        '
        'TextBox_nom_client
        '
        Me.TextBox_nom_client.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_nom_client.Enabled = False
        Me.TextBox_nom_client.Location = New System.Drawing.Point(170, 160)
        Me.TextBox_nom_client.Name = "TextBox_nom_client"
        Me.TextBox_nom_client.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_nom_client.TabIndex = 292
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label25.AutoSize = True
        Me.Label25.Enabled = False
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(44, 163)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(82, 13)
        Me.Label25.TabIndex = 287
        Me.Label25.Text = "Nom du Client : "
        '
        'TextBox_titre_affaire
        '
        Me.TextBox_titre_affaire.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_titre_affaire.Enabled = False
        Me.TextBox_titre_affaire.Location = New System.Drawing.Point(170, 244)
        Me.TextBox_titre_affaire.Name = "TextBox_titre_affaire"
        Me.TextBox_titre_affaire.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_titre_affaire.TabIndex = 293
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label23.AutoSize = True
        Me.Label23.Enabled = False
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(44, 247)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 13)
        Me.Label23.TabIndex = 288
        Me.Label23.Text = "Titre de l'affaire : "
        '
        'TextBox_titre_plan
        '
        Me.TextBox_titre_plan.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_titre_plan.Enabled = False
        Me.TextBox_titre_plan.Location = New System.Drawing.Point(170, 272)
        Me.TextBox_titre_plan.Name = "TextBox_titre_plan"
        Me.TextBox_titre_plan.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_titre_plan.TabIndex = 294
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label21.AutoSize = True
        Me.Label21.Enabled = False
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(44, 275)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 289
        Me.Label21.Text = "Titre du Plan : "
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label20.AutoSize = True
        Me.Label20.Enabled = False
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(44, 135)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 13)
        Me.Label20.TabIndex = 286
        Me.Label20.Text = "N° d' Affaire : "
        '
        'TextBox_numero_plan
        '
        Me.TextBox_numero_plan.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_numero_plan.Enabled = False
        Me.TextBox_numero_plan.Location = New System.Drawing.Point(170, 328)
        Me.TextBox_numero_plan.Name = "TextBox_numero_plan"
        Me.TextBox_numero_plan.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_numero_plan.TabIndex = 295
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label19.AutoSize = True
        Me.Label19.Enabled = False
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(44, 331)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(64, 13)
        Me.Label19.TabIndex = 290
        Me.Label19.Text = "N° de Plan :"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label_Version)
        Me.TabPage4.Controls.Add(Me.Panel5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1195, 499)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "PARAMETRES"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label_Version
        '
        Me.Label_Version.AutoSize = True
        Me.Label_Version.Enabled = False
        Me.Label_Version.Location = New System.Drawing.Point(22, 22)
        Me.Label_Version.Name = "Label_Version"
        Me.Label_Version.Size = New System.Drawing.Size(69, 13)
        Me.Label_Version.TabIndex = 58
        Me.Label_Version.Text = "Version 0.0.1"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Button3)
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Controls.Add(Me.Label26)
        Me.Panel5.Controls.Add(Me.Button_definir_path)
        Me.Panel5.Controls.Add(Me.Label_mon_fichier_DWG)
        Me.Panel5.Location = New System.Drawing.Point(25, 37)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1140, 148)
        Me.Panel5.TabIndex = 57
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(921, 99)
        Me.Button3.Margin = New System.Windows.Forms.Padding(2)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(200, 20)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "Restaurer paramètre par défaut"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(978, 75)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(143, 20)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Ouvrir model existant"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(25, 34)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(97, 13)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "Mon fichier Model :"
        '
        'Button_definir_path
        '
        Me.Button_definir_path.Location = New System.Drawing.Point(788, 75)
        Me.Button_definir_path.Margin = New System.Windows.Forms.Padding(2)
        Me.Button_definir_path.Name = "Button_definir_path"
        Me.Button_definir_path.Size = New System.Drawing.Size(186, 20)
        Me.Button_definir_path.TabIndex = 6
        Me.Button_definir_path.Text = "Choisir un nouveau Model"
        Me.Button_definir_path.UseVisualStyleBackColor = True
        '
        'Label_mon_fichier_DWG
        '
        Me.Label_mon_fichier_DWG.AutoSize = True
        Me.Label_mon_fichier_DWG.Location = New System.Drawing.Point(155, 34)
        Me.Label_mon_fichier_DWG.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label_mon_fichier_DWG.Name = "Label_mon_fichier_DWG"
        Me.Label_mon_fichier_DWG.Size = New System.Drawing.Size(38, 13)
        Me.Label_mon_fichier_DWG.TabIndex = 7
        Me.Label_mon_fichier_DWG.Text = "Aucun"
        '
        'OpenFileDialog_Excel_XLSX
        '
        Me.OpenFileDialog_Excel_XLSX.Filter = "Fichiers Excel(*.xlsx)|*.xlsx"
        Me.OpenFileDialog_Excel_XLSX.Multiselect = True
        Me.OpenFileDialog_Excel_XLSX.Title = "Ouvrir votre fichier Excel"
        '
        'OpenFileDialog_JPG
        '
        Me.OpenFileDialog_JPG.Filter = "Fichiers Image(*.jpg)|*.jpg"
        '
        'PictureBox_Logo
        '
        Me.PictureBox_Logo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Logo.Image = CType(resources.GetObject("PictureBox_Logo.Image"), System.Drawing.Image)
        Me.PictureBox_Logo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox_Logo.Location = New System.Drawing.Point(396, 12)
        Me.PictureBox_Logo.Name = "PictureBox_Logo"
        Me.PictureBox_Logo.Size = New System.Drawing.Size(389, 63)
        Me.PictureBox_Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_Logo.TabIndex = 187
        Me.PictureBox_Logo.TabStop = False
        '
        'SaveFileDialog_Excel_XLSX
        '
        Me.SaveFileDialog_Excel_XLSX.Filter = "Fichiers Excel(*.xlsx)|*.xlsx"
        Me.SaveFileDialog_Excel_XLSX.Title = "Sauvegarder votre fichier Excel"
        '
        'OpenFileDialog_DWG
        '
        Me.OpenFileDialog_DWG.Filter = "Fichiers DWG(*.dwg)|*.dwg"
        Me.OpenFileDialog_DWG.Title = "Ouvrir votre fichier DWG"
        '
        'Dialog_Interface_jalrinia_concet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(1218, 616)
        Me.Controls.Add(Me.PictureBox_Logo)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Dialog_Interface_jalrinia_concet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DRANERO-BrasaNix - Création SCHEMA ELECTRIQUE AVEC EXCEL"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel_déposer.ResumeLayout(False)
        Me.Panel_déposer.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_Liste_fichier_excel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridView_jalrinia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TextBox_IK2 As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents TextBox_IK1 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents TextBox_approuvé_par As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TextBox_verifier_par As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox_Dessine_par As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox_numero_affaire As TextBox
    Friend WithEvents TextBox_nom_client As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents TextBox_titre_affaire As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox_titre_plan As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents TextBox_numero_plan As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents TextBox_nom_societe As TextBox
    Friend WithEvents TextBox_Adresse As TextBox
    Friend WithEvents TextBox_Code_postal_et_ville As TextBox
    Friend WithEvents TextBox_Contact As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents TextBox_regime_neutre As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox_sous_titre_plan As TextBox
    Friend WithEvents TextBox_sous_titre_affaire As TextBox
    Friend WithEvents TextBox_nom_service_client As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents TextBox_description_indice As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents TextBox_Arrivée_commentaire As TextBox
    Friend WithEvents TextBox_nom_coffret As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBox_Arrivée_longueur As TextBox
    Friend WithEvents TextBox_Arrivée_description As TextBox
    Friend WithEvents TextBox_origine As TextBox
    Friend WithEvents TextBox_Arrivée_type_cable As TextBox
    Friend WithEvents TextBox_Arrivée_cable As TextBox
    Friend WithEvents TextBox_Arrivée_puissance As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents RichTextBox_Info_Commande_1 As RichTextBox
    Friend WithEvents DataGridView_Liste_fichier_excel As DataGridView
    Friend WithEvents Button_ouvrir_excel As Button
    Friend WithEvents Label_texte_creation_model As Label
    Friend WithEvents OpenFileDialog_Excel_XLSX As OpenFileDialog
    Friend WithEvents Column_Sup As DataGridViewButtonColumn
    Friend WithEvents Column_Nom_fichier_excel As DataGridViewTextBoxColumn
    Friend WithEvents Column_Nom_fichier_Génerer As DataGridViewTextBoxColumn
    Friend WithEvents Column_Path_Excel As DataGridViewTextBoxColumn
    Friend WithEvents Column_Path_DWG As DataGridViewTextBoxColumn
    Friend WithEvents Column_Ouvrir As DataGridViewButtonColumn
    Friend WithEvents Column_Anlayser As DataGridViewButtonColumn
    Friend WithEvents ToolStrip6 As ToolStrip
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripButton_Tailes_colonne As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents DataGridView_jalrinia As DataGridView
    Friend WithEvents OpenFileDialog_JPG As OpenFileDialog
    Friend WithEvents TextBox_Reseau As TextBox
    Friend WithEvents Label43aaa As Label
    Friend WithEvents PictureBox_Logo As PictureBox
    Friend WithEvents SaveFileDialog_Excel_XLSX As SaveFileDialog
    Friend WithEvents Panel_déposer As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label_glisser_deposer_plans As Label
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Label_Version As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Button1 As Button
    Friend WithEvents Label26 As Label
    Friend WithEvents Button_definir_path As Button
    Friend WithEvents Label_mon_fichier_DWG As Label
    Friend WithEvents OpenFileDialog_DWG As OpenFileDialog
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Column_JALRINIA_Raccordement As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Type_Ligne As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Nom_JALRINIA_depart As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Description As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Type_cable As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Cable As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Puissance As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Longueur As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Commentaire As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Type_de_protection As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Protection As DataGridViewTextBoxColumn
    Friend WithEvents Column_Repere_protection As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Calibre As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Différentiel As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Type As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Type_2 As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Type_3 As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Aval_protection As DataGridViewTextBoxColumn
    Friend WithEvents Column_Texte_aval_protection As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_Accessoire_Protection As DataGridViewTextBoxColumn
    Friend WithEvents Column_Texte_accessoire_protection As DataGridViewTextBoxColumn
    Friend WithEvents Column_Raccordement As DataGridViewTextBoxColumn
    Friend WithEvents Column_texte_Raccordement As DataGridViewTextBoxColumn
    Friend WithEvents Column_PE As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_FOLIO As DataGridViewTextBoxColumn
    Friend WithEvents Column_JALRINIA_POSITION As DataGridViewTextBoxColumn
End Class
