<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Carnet_cables
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Carnet_cables))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridView_Prov = New System.Windows.Forms.DataGridView()
        Me.Column_Handel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Reperer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Section = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Armoire = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Puissance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Longueur = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Commentaire = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Vérification = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip_carnet_cables = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImporterDépartsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.OuvrirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_effacer_carnet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_exporter_excel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_importer_excel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_taille_colonne_carnet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_importer_lensemble_des_departs = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_creer_colonne = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_filtrer_arret = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBox_colonne = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel_tenant = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBox_tenant = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_verifier_depart_importer = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_parametre_carnet = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog_Excel_XLSX = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog_Excel_XLSX = New System.Windows.Forms.OpenFileDialog()
        Me.DataGridView_Carnet_Cables = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_carnet_cables.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView_Carnet_Cables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView_Prov
        '
        Me.DataGridView_Prov.AllowDrop = True
        Me.DataGridView_Prov.AllowUserToAddRows = False
        Me.DataGridView_Prov.AllowUserToResizeRows = False
        Me.DataGridView_Prov.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView_Prov.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_Prov.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Prov.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Handel, Me.Column_Reperer, Me.Column_Section, Me.Column_Type, Me.Column_Armoire, Me.Column_Description, Me.Column_Puissance, Me.Column_Longueur, Me.Column_Commentaire, Me.Column_Vérification, Me.Column_X, Me.Column_Y})
        Me.DataGridView_Prov.ContextMenuStrip = Me.ContextMenuStrip_carnet_cables
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Prov.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridView_Prov.Location = New System.Drawing.Point(603, 59)
        Me.DataGridView_Prov.Name = "DataGridView_Prov"
        Me.DataGridView_Prov.RowHeadersWidth = 25
        Me.DataGridView_Prov.RowTemplate.Height = 20
        Me.DataGridView_Prov.Size = New System.Drawing.Size(677, 138)
        Me.DataGridView_Prov.TabIndex = 149
        Me.DataGridView_Prov.Visible = False
        '
        'Column_Handel
        '
        Me.Column_Handel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Handel.HeaderText = "Handel"
        Me.Column_Handel.Name = "Column_Handel"
        Me.Column_Handel.ReadOnly = True
        Me.Column_Handel.Visible = False
        '
        'Column_Reperer
        '
        Me.Column_Reperer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Reperer.HeaderText = "Repère câble"
        Me.Column_Reperer.Name = "Column_Reperer"
        Me.Column_Reperer.ReadOnly = True
        Me.Column_Reperer.Width = 96
        '
        'Column_Section
        '
        Me.Column_Section.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Section.HeaderText = "Section câble"
        Me.Column_Section.Name = "Column_Section"
        Me.Column_Section.ReadOnly = True
        Me.Column_Section.Width = 97
        '
        'Column_Type
        '
        Me.Column_Type.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Type.HeaderText = "Type de câble"
        Me.Column_Type.Name = "Column_Type"
        Me.Column_Type.ReadOnly = True
        '
        'Column_Armoire
        '
        Me.Column_Armoire.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Armoire.HeaderText = "Tenant"
        Me.Column_Armoire.Name = "Column_Armoire"
        Me.Column_Armoire.ReadOnly = True
        Me.Column_Armoire.Width = 66
        '
        'Column_Description
        '
        Me.Column_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Description.HeaderText = "Description"
        Me.Column_Description.Name = "Column_Description"
        Me.Column_Description.ReadOnly = True
        Me.Column_Description.Width = 85
        '
        'Column_Puissance
        '
        Me.Column_Puissance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Puissance.HeaderText = "Puissance"
        Me.Column_Puissance.Name = "Column_Puissance"
        '
        'Column_Longueur
        '
        Me.Column_Longueur.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Longueur.HeaderText = "Longueur"
        Me.Column_Longueur.Name = "Column_Longueur"
        '
        'Column_Commentaire
        '
        Me.Column_Commentaire.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Commentaire.HeaderText = "Commentaire"
        Me.Column_Commentaire.Name = "Column_Commentaire"
        '
        'Column_Vérification
        '
        Me.Column_Vérification.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Vérification.HeaderText = "Vérification"
        Me.Column_Vérification.Name = "Column_Vérification"
        Me.Column_Vérification.ReadOnly = True
        Me.Column_Vérification.Visible = False
        '
        'Column_X
        '
        Me.Column_X.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_X.HeaderText = "Column_X"
        Me.Column_X.Name = "Column_X"
        Me.Column_X.ReadOnly = True
        Me.Column_X.Visible = False
        '
        'Column_Y
        '
        Me.Column_Y.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column_Y.HeaderText = "Column_Y"
        Me.Column_Y.Name = "Column_Y"
        Me.Column_Y.ReadOnly = True
        Me.Column_Y.Visible = False
        '
        'ContextMenuStrip_carnet_cables
        '
        Me.ContextMenuStrip_carnet_cables.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImporterDépartsToolStripMenuItem})
        Me.ContextMenuStrip_carnet_cables.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_carnet_cables.Size = New System.Drawing.Size(254, 26)
        '
        'ImporterDépartsToolStripMenuItem
        '
        Me.ImporterDépartsToolStripMenuItem.Name = "ImporterDépartsToolStripMenuItem"
        Me.ImporterDépartsToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.ImporterDépartsToolStripMenuItem.Text = "Importer les départs sélectionnées"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OuvrirToolStripButton, Me.ToolStripSeparator4, Me.ToolStripButton_effacer_carnet, Me.ToolStripSeparator2, Me.ToolStripButton_exporter_excel, Me.ToolStripSeparator3, Me.ToolStripButton_importer_excel, Me.ToolStripSeparator1, Me.ToolStripButton_taille_colonne_carnet, Me.ToolStripSeparator5, Me.ToolStripButton_importer_lensemble_des_departs, Me.ToolStripSeparator10, Me.ToolStripButton_creer_colonne, Me.ToolStripSeparator9, Me.ToolStripButton_filtrer_arret, Me.ToolStripLabel1, Me.ToolStripComboBox_colonne, Me.ToolStripLabel_tenant, Me.ToolStripComboBox_tenant, Me.ToolStripSeparator6, Me.ToolStripButton_verifier_depart_importer, Me.ToolStripSeparator8, Me.ToolStripButton_parametre_carnet})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1383, 25)
        Me.ToolStrip1.TabIndex = 150
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'OuvrirToolStripButton
        '
        Me.OuvrirToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OuvrirToolStripButton.Image = CType(resources.GetObject("OuvrirToolStripButton.Image"), System.Drawing.Image)
        Me.OuvrirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OuvrirToolStripButton.Name = "OuvrirToolStripButton"
        Me.OuvrirToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OuvrirToolStripButton.Text = "&Ouvrir"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_effacer_carnet
        '
        Me.ToolStripButton_effacer_carnet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton_effacer_carnet.Image = CType(resources.GetObject("ToolStripButton_effacer_carnet.Image"), System.Drawing.Image)
        Me.ToolStripButton_effacer_carnet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_effacer_carnet.Name = "ToolStripButton_effacer_carnet"
        Me.ToolStripButton_effacer_carnet.Size = New System.Drawing.Size(105, 22)
        Me.ToolStripButton_effacer_carnet.Text = "Effacer tableau"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_exporter_excel
        '
        Me.ToolStripButton_exporter_excel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton_exporter_excel.Image = CType(resources.GetObject("ToolStripButton_exporter_excel.Image"), System.Drawing.Image)
        Me.ToolStripButton_exporter_excel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_exporter_excel.Name = "ToolStripButton_exporter_excel"
        Me.ToolStripButton_exporter_excel.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripButton_exporter_excel.Tag = "Exporter le tableau ci-dessous au format XLS"
        Me.ToolStripButton_exporter_excel.Text = "Exporter vers Excel"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_importer_excel
        '
        Me.ToolStripButton_importer_excel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton_importer_excel.Image = CType(resources.GetObject("ToolStripButton_importer_excel.Image"), System.Drawing.Image)
        Me.ToolStripButton_importer_excel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_importer_excel.Name = "ToolStripButton_importer_excel"
        Me.ToolStripButton_importer_excel.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripButton_importer_excel.Tag = "Importer un fichier XLS pour modifier le tableau ci-dessous"
        Me.ToolStripButton_importer_excel.Text = "Importer depuis Excel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_taille_colonne_carnet
        '
        Me.ToolStripButton_taille_colonne_carnet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton_taille_colonne_carnet.Image = CType(resources.GetObject("ToolStripButton_taille_colonne_carnet.Image"), System.Drawing.Image)
        Me.ToolStripButton_taille_colonne_carnet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_taille_colonne_carnet.Name = "ToolStripButton_taille_colonne_carnet"
        Me.ToolStripButton_taille_colonne_carnet.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripButton_taille_colonne_carnet.Tag = "Tailles colonnes"
        Me.ToolStripButton_taille_colonne_carnet.Text = "Tailles Col."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_importer_lensemble_des_departs
        '
        Me.ToolStripButton_importer_lensemble_des_departs.Image = My.Resources.Resources.check1
        Me.ToolStripButton_importer_lensemble_des_departs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_importer_lensemble_des_departs.Name = "ToolStripButton_importer_lensemble_des_departs"
        Me.ToolStripButton_importer_lensemble_des_departs.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripButton_importer_lensemble_des_departs.Text = "Importer l'ensemble des départs"
        Me.ToolStripButton_importer_lensemble_des_departs.ToolTipText = "Créer colonne"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_creer_colonne
        '
        Me.ToolStripButton_creer_colonne.Image = My.Resources.Resources.Icone_1
        Me.ToolStripButton_creer_colonne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_creer_colonne.Name = "ToolStripButton_creer_colonne"
        Me.ToolStripButton_creer_colonne.Size = New System.Drawing.Size(101, 22)
        Me.ToolStripButton_creer_colonne.Text = "Créer colonne"
        Me.ToolStripButton_creer_colonne.ToolTipText = "Créer colonne"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_filtrer_arret
        '
        Me.ToolStripButton_filtrer_arret.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripButton_filtrer_arret.Image = CType(resources.GetObject("ToolStripButton_filtrer_arret.Image"), System.Drawing.Image)
        Me.ToolStripButton_filtrer_arret.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_filtrer_arret.Name = "ToolStripButton_filtrer_arret"
        Me.ToolStripButton_filtrer_arret.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripLabel1.Text = "Sur la colonne :  "
        '
        'ToolStripComboBox_colonne
        '
        Me.ToolStripComboBox_colonne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox_colonne.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboBox_colonne.Name = "ToolStripComboBox_colonne"
        Me.ToolStripComboBox_colonne.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripLabel_tenant
        '
        Me.ToolStripLabel_tenant.Name = "ToolStripLabel_tenant"
        Me.ToolStripLabel_tenant.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripLabel_tenant.Text = "N'afficher seulement les valeurs :"
        '
        'ToolStripComboBox_tenant
        '
        Me.ToolStripComboBox_tenant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox_tenant.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboBox_tenant.Name = "ToolStripComboBox_tenant"
        Me.ToolStripComboBox_tenant.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_verifier_depart_importer
        '
        Me.ToolStripButton_verifier_depart_importer.Image = My.Resources.Resources.check1
        Me.ToolStripButton_verifier_depart_importer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_verifier_depart_importer.Name = "ToolStripButton_verifier_depart_importer"
        Me.ToolStripButton_verifier_depart_importer.Size = New System.Drawing.Size(172, 20)
        Me.ToolStripButton_verifier_depart_importer.Text = "Vérifier les départs importés"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator8.Visible = False
        '
        'ToolStripButton_parametre_carnet
        '
        Me.ToolStripButton_parametre_carnet.Name = "ToolStripButton_parametre_carnet"
        Me.ToolStripButton_parametre_carnet.Text = "Paramètres"
        '
        'OpenFileDialog_DWG
        '
        Me.OpenFileDialog_DWG.Filter = "Fichiers DWG(*.dwg)|*.dwg"
        Me.OpenFileDialog_DWG.Title = "Ouvrir votre fichier DWG"
        '
        'SaveFileDialog_Excel_XLSX
        '
        Me.SaveFileDialog_Excel_XLSX.Filter = "Fichiers Excel(*.xlsx)|*.xlsx"
        Me.SaveFileDialog_Excel_XLSX.Title = "Sauvegarder votre fichier Excel"
        '
        'OpenFileDialog_Excel_XLSX
        '
        Me.OpenFileDialog_Excel_XLSX.Filter = "Fichiers Excel(*.xlsx)|*.xlsx"
        Me.OpenFileDialog_Excel_XLSX.Title = "Ouvrir votre fichier Excel"
        '
        'DataGridView_Carnet_Cables
        '
        Me.DataGridView_Carnet_Cables.AllowDrop = True
        Me.DataGridView_Carnet_Cables.AllowUserToOrderColumns = True
        Me.DataGridView_Carnet_Cables.AllowUserToResizeRows = False
        Me.DataGridView_Carnet_Cables.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Carnet_Cables.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridView_Carnet_Cables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Carnet_Cables.ContextMenuStrip = Me.ContextMenuStrip_carnet_cables
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Carnet_Cables.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridView_Carnet_Cables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Carnet_Cables.Location = New System.Drawing.Point(0, 25)
        Me.DataGridView_Carnet_Cables.Name = "DataGridView_Carnet_Cables"
        Me.DataGridView_Carnet_Cables.RowHeadersWidth = 25
        Me.DataGridView_Carnet_Cables.RowTemplate.Height = 20
        Me.DataGridView_Carnet_Cables.Size = New System.Drawing.Size(1383, 740)
        Me.DataGridView_Carnet_Cables.TabIndex = 151
        '
        'Form_Carnet_cables
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1383, 765)
        Me.Controls.Add(Me.DataGridView_Carnet_Cables)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.DataGridView_Prov)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "Form_Carnet_cables"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DRANERO-BrasaNix - Carnet de câbles"
        CType(Me.DataGridView_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_carnet_cables.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView_Carnet_Cables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView_Prov As System.Windows.Forms.DataGridView
    Friend WithEvents Column_Handel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Reperer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Section As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Armoire As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Puissance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Longueur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Commentaire As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Vérification As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents OuvrirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_effacer_carnet As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_exporter_excel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_taille_colonne_carnet As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog_DWG As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ContextMenuStrip_carnet_cables As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImporterDépartsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog_Excel_XLSX As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog_Excel_XLSX As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataGridView_Carnet_Cables As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel_tenant As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox_tenant As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_verifier_depart_importer As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_importer_excel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_creer_colonne As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_parametre_carnet As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_importer_lensemble_des_departs As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox_colonne As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton_filtrer_arret As System.Windows.Forms.ToolStripButton
End Class
