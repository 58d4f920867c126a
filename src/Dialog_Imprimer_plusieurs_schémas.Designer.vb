<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_Imprimer_plusieurs_schémas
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label_Liste = New System.Windows.Forms.Label()
        Me.DataGridView_Liste = New System.Windows.Forms.DataGridView()
        Me.Column_LIEN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button_Ajouter = New System.Windows.Forms.Button()
        Me.GroupBox_traitements = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Reperer = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Présentations = New System.Windows.Forms.CheckBox()
        Me.CheckBox_imprimer = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Save = New System.Windows.Forms.CheckBox()
        Me.GroupBox_societe = New System.Windows.Forms.GroupBox()
        Me.CheckBox_mise_ajour_info_société = New System.Windows.Forms.CheckBox()
        Me.Label_nom_societe = New System.Windows.Forms.Label()
        Me.TextBox_nom_societe = New System.Windows.Forms.TextBox()
        Me.Label_Adresse = New System.Windows.Forms.Label()
        Me.TextBox_Adresse = New System.Windows.Forms.TextBox()
        Me.Label_Code_postal_et_ville = New System.Windows.Forms.Label()
        Me.TextBox_Code_postal_et_ville = New System.Windows.Forms.TextBox()
        Me.Label_Contact = New System.Windows.Forms.Label()
        Me.TextBox_Contact = New System.Windows.Forms.TextBox()
        Me.GroupBox_affaire = New System.Windows.Forms.GroupBox()
        Me.CheckBox_maj_info_affaire = New System.Windows.Forms.CheckBox()
        Me.Label_numero_affaire = New System.Windows.Forms.Label()
        Me.TextBox_numero_affaire = New System.Windows.Forms.TextBox()
        Me.Label_nom_client = New System.Windows.Forms.Label()
        Me.TextBox_nom_client = New System.Windows.Forms.TextBox()
        Me.Label_service_client = New System.Windows.Forms.Label()
        Me.TextBox_service_client = New System.Windows.Forms.TextBox()
        Me.Label_titre_affaire = New System.Windows.Forms.Label()
        Me.TextBox_titre_affaire = New System.Windows.Forms.TextBox()
        Me.Label_ss_titre_affaire = New System.Windows.Forms.Label()
        Me.TextBox_ss_titre_affaire = New System.Windows.Forms.TextBox()
        Me.GroupBox_indice = New System.Windows.Forms.GroupBox()
        Me.CheckBox_modifier_lindice = New System.Windows.Forms.CheckBox()
        Me.Label_Date = New System.Windows.Forms.Label()
        Me.TextBox_Date = New System.Windows.Forms.TextBox()
        Me.Label_Description = New System.Windows.Forms.Label()
        Me.TextBox_Description = New System.Windows.Forms.TextBox()
        Me.Label_dessiné_par = New System.Windows.Forms.Label()
        Me.TextBox_dessiné_par = New System.Windows.Forms.TextBox()
        Me.Label_Validé_par = New System.Windows.Forms.Label()
        Me.TextBox_Validé_par = New System.Windows.Forms.TextBox()
        Me.Label_Approuvé_par = New System.Windows.Forms.Label()
        Me.TextBox_Approuvé_par = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridView_Liste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_traitements.SuspendLayout()
        Me.GroupBox_societe.SuspendLayout()
        Me.GroupBox_affaire.SuspendLayout()
        Me.GroupBox_indice.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(846, 550)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuler"
        '
        'Label_Liste
        '
        Me.Label_Liste.AutoSize = True
        Me.Label_Liste.Location = New System.Drawing.Point(12, 12)
        Me.Label_Liste.Name = "Label_Liste"
        Me.Label_Liste.Size = New System.Drawing.Size(440, 13)
        Me.Label_Liste.TabIndex = 0
        Me.Label_Liste.Text = "Schémas à traiter (bouton Ajouter) :"
        '
        'DataGridView_Liste
        '
        Me.DataGridView_Liste.AllowUserToAddRows = False
        Me.DataGridView_Liste.AllowUserToResizeRows = False
        Me.DataGridView_Liste.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_Liste.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Liste.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_LIEN})
        Me.DataGridView_Liste.Location = New System.Drawing.Point(12, 32)
        Me.DataGridView_Liste.Name = "DataGridView_Liste"
        Me.DataGridView_Liste.ReadOnly = True
        Me.DataGridView_Liste.RowHeadersVisible = False
        Me.DataGridView_Liste.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_Liste.Size = New System.Drawing.Size(570, 330)
        Me.DataGridView_Liste.TabIndex = 1
        '
        'Column_LIEN
        '
        Me.Column_LIEN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column_LIEN.HeaderText = "Chemin du fichier DWG"
        Me.Column_LIEN.Name = "Column_LIEN"
        Me.Column_LIEN.ReadOnly = True
        '
        'Button_Ajouter
        '
        Me.Button_Ajouter.Location = New System.Drawing.Point(12, 370)
        Me.Button_Ajouter.Name = "Button_Ajouter"
        Me.Button_Ajouter.Size = New System.Drawing.Size(180, 23)
        Me.Button_Ajouter.TabIndex = 2
        Me.Button_Ajouter.Text = "Ajouter des fichiers DWG..."
        Me.Button_Ajouter.UseVisualStyleBackColor = True
        '
        'GroupBox_traitements
        '
        Me.GroupBox_traitements.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox_Reperer, Me.CheckBox_Présentations, Me.CheckBox_imprimer, Me.CheckBox_Save})
        Me.GroupBox_traitements.Location = New System.Drawing.Point(12, 405)
        Me.GroupBox_traitements.Name = "GroupBox_traitements"
        Me.GroupBox_traitements.Size = New System.Drawing.Size(570, 126)
        Me.GroupBox_traitements.TabIndex = 4
        Me.GroupBox_traitements.TabStop = False
        Me.GroupBox_traitements.Text = "Traitements sur chaque schéma"
        '
        'CheckBox_Reperer
        '
        Me.CheckBox_Reperer.AutoSize = True
        Me.CheckBox_Reperer.Location = New System.Drawing.Point(12, 22)
        Me.CheckBox_Reperer.Name = "CheckBox_Reperer"
        Me.CheckBox_Reperer.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_Reperer.TabIndex = 0
        Me.CheckBox_Reperer.Text = "Repérer le schéma"
        Me.CheckBox_Reperer.UseVisualStyleBackColor = True
        '
        'CheckBox_Présentations
        '
        Me.CheckBox_Présentations.AutoSize = True
        Me.CheckBox_Présentations.Location = New System.Drawing.Point(12, 47)
        Me.CheckBox_Présentations.Name = "CheckBox_Présentations"
        Me.CheckBox_Présentations.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_Présentations.TabIndex = 1
        Me.CheckBox_Présentations.Text = "Mettre à jour les présentations"
        Me.CheckBox_Présentations.UseVisualStyleBackColor = True
        '
        'CheckBox_imprimer
        '
        Me.CheckBox_imprimer.AutoSize = True
        Me.CheckBox_imprimer.Location = New System.Drawing.Point(12, 72)
        Me.CheckBox_imprimer.Name = "CheckBox_imprimer"
        Me.CheckBox_imprimer.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_imprimer.TabIndex = 2
        Me.CheckBox_imprimer.Text = "Imprimer en PDF (fichier PDF à côté de chaque DWG)"
        Me.CheckBox_imprimer.UseVisualStyleBackColor = True
        '
        'CheckBox_Save
        '
        Me.CheckBox_Save.AutoSize = True
        Me.CheckBox_Save.Location = New System.Drawing.Point(12, 97)
        Me.CheckBox_Save.Name = "CheckBox_Save"
        Me.CheckBox_Save.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_Save.TabIndex = 3
        Me.CheckBox_Save.Text = "Enregistrer les fichiers DWG"
        Me.CheckBox_Save.UseVisualStyleBackColor = True
        '
        'GroupBox_societe
        '
        Me.GroupBox_societe.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox_mise_ajour_info_société, Me.Label_nom_societe, Me.TextBox_nom_societe, Me.Label_Adresse, Me.TextBox_Adresse, Me.Label_Code_postal_et_ville, Me.TextBox_Code_postal_et_ville, Me.Label_Contact, Me.TextBox_Contact})
        Me.GroupBox_societe.Location = New System.Drawing.Point(600, 9)
        Me.GroupBox_societe.Name = "GroupBox_societe"
        Me.GroupBox_societe.Size = New System.Drawing.Size(392, 156)
        Me.GroupBox_societe.TabIndex = 5
        Me.GroupBox_societe.TabStop = False
        Me.GroupBox_societe.Text = "Société"
        '
        'CheckBox_mise_ajour_info_société
        '
        Me.CheckBox_mise_ajour_info_société.AutoSize = True
        Me.CheckBox_mise_ajour_info_société.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox_mise_ajour_info_société.Name = "CheckBox_mise_ajour_info_société"
        Me.CheckBox_mise_ajour_info_société.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_mise_ajour_info_société.TabIndex = 0
        Me.CheckBox_mise_ajour_info_société.Text = "Mettre à jour les informations de la société"
        Me.CheckBox_mise_ajour_info_société.UseVisualStyleBackColor = True
        '
        'Label_nom_societe
        '
        Me.Label_nom_societe.AutoSize = True
        Me.Label_nom_societe.Location = New System.Drawing.Point(12, 51)
        Me.Label_nom_societe.Name = "Label_nom_societe"
        Me.Label_nom_societe.Size = New System.Drawing.Size(140, 13)
        Me.Label_nom_societe.TabIndex = 1
        Me.Label_nom_societe.Text = "Nom de la société :"
        '
        'TextBox_nom_societe
        '
        Me.TextBox_nom_societe.Location = New System.Drawing.Point(160, 48)
        Me.TextBox_nom_societe.Name = "TextBox_nom_societe"
        Me.TextBox_nom_societe.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_nom_societe.TabIndex = 2
        '
        'Label_Adresse
        '
        Me.Label_Adresse.AutoSize = True
        Me.Label_Adresse.Location = New System.Drawing.Point(12, 77)
        Me.Label_Adresse.Name = "Label_Adresse"
        Me.Label_Adresse.Size = New System.Drawing.Size(140, 13)
        Me.Label_Adresse.TabIndex = 3
        Me.Label_Adresse.Text = "Adresse :"
        '
        'TextBox_Adresse
        '
        Me.TextBox_Adresse.Location = New System.Drawing.Point(160, 74)
        Me.TextBox_Adresse.Name = "TextBox_Adresse"
        Me.TextBox_Adresse.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_Adresse.TabIndex = 4
        '
        'Label_Code_postal_et_ville
        '
        Me.Label_Code_postal_et_ville.AutoSize = True
        Me.Label_Code_postal_et_ville.Location = New System.Drawing.Point(12, 103)
        Me.Label_Code_postal_et_ville.Name = "Label_Code_postal_et_ville"
        Me.Label_Code_postal_et_ville.Size = New System.Drawing.Size(140, 13)
        Me.Label_Code_postal_et_ville.TabIndex = 5
        Me.Label_Code_postal_et_ville.Text = "Code postal et ville :"
        '
        'TextBox_Code_postal_et_ville
        '
        Me.TextBox_Code_postal_et_ville.Location = New System.Drawing.Point(160, 100)
        Me.TextBox_Code_postal_et_ville.Name = "TextBox_Code_postal_et_ville"
        Me.TextBox_Code_postal_et_ville.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_Code_postal_et_ville.TabIndex = 6
        '
        'Label_Contact
        '
        Me.Label_Contact.AutoSize = True
        Me.Label_Contact.Location = New System.Drawing.Point(12, 129)
        Me.Label_Contact.Name = "Label_Contact"
        Me.Label_Contact.Size = New System.Drawing.Size(140, 13)
        Me.Label_Contact.TabIndex = 7
        Me.Label_Contact.Text = "Contact :"
        '
        'TextBox_Contact
        '
        Me.TextBox_Contact.Location = New System.Drawing.Point(160, 126)
        Me.TextBox_Contact.Name = "TextBox_Contact"
        Me.TextBox_Contact.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_Contact.TabIndex = 8
        '
        'GroupBox_affaire
        '
        Me.GroupBox_affaire.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox_maj_info_affaire, Me.Label_numero_affaire, Me.TextBox_numero_affaire, Me.Label_nom_client, Me.TextBox_nom_client, Me.Label_service_client, Me.TextBox_service_client, Me.Label_titre_affaire, Me.TextBox_titre_affaire, Me.Label_ss_titre_affaire, Me.TextBox_ss_titre_affaire})
        Me.GroupBox_affaire.Location = New System.Drawing.Point(600, 171)
        Me.GroupBox_affaire.Name = "GroupBox_affaire"
        Me.GroupBox_affaire.Size = New System.Drawing.Size(392, 182)
        Me.GroupBox_affaire.TabIndex = 6
        Me.GroupBox_affaire.TabStop = False
        Me.GroupBox_affaire.Text = "Affaire"
        '
        'CheckBox_maj_info_affaire
        '
        Me.CheckBox_maj_info_affaire.AutoSize = True
        Me.CheckBox_maj_info_affaire.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox_maj_info_affaire.Name = "CheckBox_maj_info_affaire"
        Me.CheckBox_maj_info_affaire.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_maj_info_affaire.TabIndex = 0
        Me.CheckBox_maj_info_affaire.Text = "Mettre à jour les informations de l'affaire"
        Me.CheckBox_maj_info_affaire.UseVisualStyleBackColor = True
        '
        'Label_numero_affaire
        '
        Me.Label_numero_affaire.AutoSize = True
        Me.Label_numero_affaire.Location = New System.Drawing.Point(12, 51)
        Me.Label_numero_affaire.Name = "Label_numero_affaire"
        Me.Label_numero_affaire.Size = New System.Drawing.Size(140, 13)
        Me.Label_numero_affaire.TabIndex = 1
        Me.Label_numero_affaire.Text = "Numéro d'affaire :"
        '
        'TextBox_numero_affaire
        '
        Me.TextBox_numero_affaire.Location = New System.Drawing.Point(160, 48)
        Me.TextBox_numero_affaire.Name = "TextBox_numero_affaire"
        Me.TextBox_numero_affaire.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_numero_affaire.TabIndex = 2
        '
        'Label_nom_client
        '
        Me.Label_nom_client.AutoSize = True
        Me.Label_nom_client.Location = New System.Drawing.Point(12, 77)
        Me.Label_nom_client.Name = "Label_nom_client"
        Me.Label_nom_client.Size = New System.Drawing.Size(140, 13)
        Me.Label_nom_client.TabIndex = 3
        Me.Label_nom_client.Text = "Nom du client :"
        '
        'TextBox_nom_client
        '
        Me.TextBox_nom_client.Location = New System.Drawing.Point(160, 74)
        Me.TextBox_nom_client.Name = "TextBox_nom_client"
        Me.TextBox_nom_client.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_nom_client.TabIndex = 4
        '
        'Label_service_client
        '
        Me.Label_service_client.AutoSize = True
        Me.Label_service_client.Location = New System.Drawing.Point(12, 103)
        Me.Label_service_client.Name = "Label_service_client"
        Me.Label_service_client.Size = New System.Drawing.Size(140, 13)
        Me.Label_service_client.TabIndex = 5
        Me.Label_service_client.Text = "Service client :"
        '
        'TextBox_service_client
        '
        Me.TextBox_service_client.Location = New System.Drawing.Point(160, 100)
        Me.TextBox_service_client.Name = "TextBox_service_client"
        Me.TextBox_service_client.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_service_client.TabIndex = 6
        '
        'Label_titre_affaire
        '
        Me.Label_titre_affaire.AutoSize = True
        Me.Label_titre_affaire.Location = New System.Drawing.Point(12, 129)
        Me.Label_titre_affaire.Name = "Label_titre_affaire"
        Me.Label_titre_affaire.Size = New System.Drawing.Size(140, 13)
        Me.Label_titre_affaire.TabIndex = 7
        Me.Label_titre_affaire.Text = "Titre de l'affaire :"
        '
        'TextBox_titre_affaire
        '
        Me.TextBox_titre_affaire.Location = New System.Drawing.Point(160, 126)
        Me.TextBox_titre_affaire.Name = "TextBox_titre_affaire"
        Me.TextBox_titre_affaire.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_titre_affaire.TabIndex = 8
        '
        'Label_ss_titre_affaire
        '
        Me.Label_ss_titre_affaire.AutoSize = True
        Me.Label_ss_titre_affaire.Location = New System.Drawing.Point(12, 155)
        Me.Label_ss_titre_affaire.Name = "Label_ss_titre_affaire"
        Me.Label_ss_titre_affaire.Size = New System.Drawing.Size(140, 13)
        Me.Label_ss_titre_affaire.TabIndex = 9
        Me.Label_ss_titre_affaire.Text = "Sous-titre de l'affaire :"
        '
        'TextBox_ss_titre_affaire
        '
        Me.TextBox_ss_titre_affaire.Location = New System.Drawing.Point(160, 152)
        Me.TextBox_ss_titre_affaire.Name = "TextBox_ss_titre_affaire"
        Me.TextBox_ss_titre_affaire.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_ss_titre_affaire.TabIndex = 10
        '
        'GroupBox_indice
        '
        Me.GroupBox_indice.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox_modifier_lindice, Me.Label_Date, Me.TextBox_Date, Me.Label_Description, Me.TextBox_Description, Me.Label_dessiné_par, Me.TextBox_dessiné_par, Me.Label_Validé_par, Me.TextBox_Validé_par, Me.Label_Approuvé_par, Me.TextBox_Approuvé_par})
        Me.GroupBox_indice.Location = New System.Drawing.Point(600, 359)
        Me.GroupBox_indice.Name = "GroupBox_indice"
        Me.GroupBox_indice.Size = New System.Drawing.Size(392, 182)
        Me.GroupBox_indice.TabIndex = 7
        Me.GroupBox_indice.TabStop = False
        Me.GroupBox_indice.Text = "Indice de révision"
        '
        'CheckBox_modifier_lindice
        '
        Me.CheckBox_modifier_lindice.AutoSize = True
        Me.CheckBox_modifier_lindice.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox_modifier_lindice.Name = "CheckBox_modifier_lindice"
        Me.CheckBox_modifier_lindice.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_modifier_lindice.TabIndex = 0
        Me.CheckBox_modifier_lindice.Text = "Ajouter un indice (première ligne vide)"
        Me.CheckBox_modifier_lindice.UseVisualStyleBackColor = True
        '
        'Label_Date
        '
        Me.Label_Date.AutoSize = True
        Me.Label_Date.Location = New System.Drawing.Point(12, 51)
        Me.Label_Date.Name = "Label_Date"
        Me.Label_Date.Size = New System.Drawing.Size(140, 13)
        Me.Label_Date.TabIndex = 1
        Me.Label_Date.Text = "Date :"
        '
        'TextBox_Date
        '
        Me.TextBox_Date.Location = New System.Drawing.Point(160, 48)
        Me.TextBox_Date.Name = "TextBox_Date"
        Me.TextBox_Date.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_Date.TabIndex = 2
        '
        'Label_Description
        '
        Me.Label_Description.AutoSize = True
        Me.Label_Description.Location = New System.Drawing.Point(12, 77)
        Me.Label_Description.Name = "Label_Description"
        Me.Label_Description.Size = New System.Drawing.Size(140, 13)
        Me.Label_Description.TabIndex = 3
        Me.Label_Description.Text = "Description :"
        '
        'TextBox_Description
        '
        Me.TextBox_Description.Location = New System.Drawing.Point(160, 74)
        Me.TextBox_Description.Name = "TextBox_Description"
        Me.TextBox_Description.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_Description.TabIndex = 4
        '
        'Label_dessiné_par
        '
        Me.Label_dessiné_par.AutoSize = True
        Me.Label_dessiné_par.Location = New System.Drawing.Point(12, 103)
        Me.Label_dessiné_par.Name = "Label_dessiné_par"
        Me.Label_dessiné_par.Size = New System.Drawing.Size(140, 13)
        Me.Label_dessiné_par.TabIndex = 5
        Me.Label_dessiné_par.Text = "Dessiné par :"
        '
        'TextBox_dessiné_par
        '
        Me.TextBox_dessiné_par.Location = New System.Drawing.Point(160, 100)
        Me.TextBox_dessiné_par.Name = "TextBox_dessiné_par"
        Me.TextBox_dessiné_par.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_dessiné_par.TabIndex = 6
        '
        'Label_Validé_par
        '
        Me.Label_Validé_par.AutoSize = True
        Me.Label_Validé_par.Location = New System.Drawing.Point(12, 129)
        Me.Label_Validé_par.Name = "Label_Validé_par"
        Me.Label_Validé_par.Size = New System.Drawing.Size(140, 13)
        Me.Label_Validé_par.TabIndex = 7
        Me.Label_Validé_par.Text = "Validé par :"
        '
        'TextBox_Validé_par
        '
        Me.TextBox_Validé_par.Location = New System.Drawing.Point(160, 126)
        Me.TextBox_Validé_par.Name = "TextBox_Validé_par"
        Me.TextBox_Validé_par.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_Validé_par.TabIndex = 8
        '
        'Label_Approuvé_par
        '
        Me.Label_Approuvé_par.AutoSize = True
        Me.Label_Approuvé_par.Location = New System.Drawing.Point(12, 155)
        Me.Label_Approuvé_par.Name = "Label_Approuvé_par"
        Me.Label_Approuvé_par.Size = New System.Drawing.Size(140, 13)
        Me.Label_Approuvé_par.TabIndex = 9
        Me.Label_Approuvé_par.Text = "Approuvé par :"
        '
        'TextBox_Approuvé_par
        '
        Me.TextBox_Approuvé_par.Location = New System.Drawing.Point(160, 152)
        Me.TextBox_Approuvé_par.Name = "TextBox_Approuvé_par"
        Me.TextBox_Approuvé_par.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_Approuvé_par.TabIndex = 10
        '
        'OpenFileDialog_DWG
        '
        Me.OpenFileDialog_DWG.Filter = "Fichiers DWG(*.dwg)|*.dwg"
        Me.OpenFileDialog_DWG.Multiselect = True
        Me.OpenFileDialog_DWG.Title = "Ajouter des fichiers DWG"
        '
        'Dialog_Imprimer_plusieurs_schémas
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1004, 591)
        Me.Controls.Add(Me.Label_Liste)
        Me.Controls.Add(Me.DataGridView_Liste)
        Me.Controls.Add(Me.Button_Ajouter)
        Me.Controls.Add(Me.GroupBox_traitements)
        Me.Controls.Add(Me.GroupBox_societe)
        Me.Controls.Add(Me.GroupBox_affaire)
        Me.Controls.Add(Me.GroupBox_indice)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_Imprimer_plusieurs_schémas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mettre à jour et imprimer plusieurs schémas"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DataGridView_Liste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_traitements.ResumeLayout(False)
        Me.GroupBox_traitements.PerformLayout()
        Me.GroupBox_societe.ResumeLayout(False)
        Me.GroupBox_societe.PerformLayout()
        Me.GroupBox_affaire.ResumeLayout(False)
        Me.GroupBox_affaire.PerformLayout()
        Me.GroupBox_indice.ResumeLayout(False)
        Me.GroupBox_indice.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents Label_Liste As Label
    Friend WithEvents DataGridView_Liste As DataGridView
    Friend WithEvents Column_LIEN As DataGridViewTextBoxColumn
    Friend WithEvents Button_Ajouter As Button
    Friend WithEvents GroupBox_traitements As GroupBox
    Friend WithEvents CheckBox_Reperer As CheckBox
    Friend WithEvents CheckBox_Présentations As CheckBox
    Friend WithEvents CheckBox_imprimer As CheckBox
    Friend WithEvents CheckBox_Save As CheckBox
    Friend WithEvents GroupBox_societe As GroupBox
    Friend WithEvents CheckBox_mise_ajour_info_société As CheckBox
    Friend WithEvents Label_nom_societe As Label
    Friend WithEvents TextBox_nom_societe As TextBox
    Friend WithEvents Label_Adresse As Label
    Friend WithEvents TextBox_Adresse As TextBox
    Friend WithEvents Label_Code_postal_et_ville As Label
    Friend WithEvents TextBox_Code_postal_et_ville As TextBox
    Friend WithEvents Label_Contact As Label
    Friend WithEvents TextBox_Contact As TextBox
    Friend WithEvents GroupBox_affaire As GroupBox
    Friend WithEvents CheckBox_maj_info_affaire As CheckBox
    Friend WithEvents Label_numero_affaire As Label
    Friend WithEvents TextBox_numero_affaire As TextBox
    Friend WithEvents Label_nom_client As Label
    Friend WithEvents TextBox_nom_client As TextBox
    Friend WithEvents Label_service_client As Label
    Friend WithEvents TextBox_service_client As TextBox
    Friend WithEvents Label_titre_affaire As Label
    Friend WithEvents TextBox_titre_affaire As TextBox
    Friend WithEvents Label_ss_titre_affaire As Label
    Friend WithEvents TextBox_ss_titre_affaire As TextBox
    Friend WithEvents GroupBox_indice As GroupBox
    Friend WithEvents CheckBox_modifier_lindice As CheckBox
    Friend WithEvents Label_Date As Label
    Friend WithEvents TextBox_Date As TextBox
    Friend WithEvents Label_Description As Label
    Friend WithEvents TextBox_Description As TextBox
    Friend WithEvents Label_dessiné_par As Label
    Friend WithEvents TextBox_dessiné_par As TextBox
    Friend WithEvents Label_Validé_par As Label
    Friend WithEvents TextBox_Validé_par As TextBox
    Friend WithEvents Label_Approuvé_par As Label
    Friend WithEvents TextBox_Approuvé_par As TextBox
    Friend WithEvents OpenFileDialog_DWG As OpenFileDialog
End Class
