<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Parametre_Carnet_cables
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Parametre_Carnet_cables))
        Me.SplitContainer_Titre = New System.Windows.Forms.SplitContainer()
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.TabControl_DRANERO = New System.Windows.Forms.TabControl()
        Me.TabPage_Logo_Infos = New System.Windows.Forms.TabPage()
        Me.TextBox_Path_Logo = New System.Windows.Forms.TextBox()
        Me.TextBox_Contact = New System.Windows.Forms.TextBox()
        Me.TextBox_Ville = New System.Windows.Forms.TextBox()
        Me.TextBox_Adresse = New System.Windows.Forms.TextBox()
        Me.TextBox_Nom_Société = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button_Annuler = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button_ouvrir = New System.Windows.Forms.Button()
        Me.PictureBox_Logo = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button_supprimer = New System.Windows.Forms.Button()
        Me.TabPage_Nomenclature = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button_Save_datagridview_variable = New System.Windows.Forms.Button()
        Me.Button_Importer_mes_blocs = New System.Windows.Forms.Button()
        Me.Button_Open_Model = New System.Windows.Forms.Button()
        Me.DataGridView_Liste_variable = New System.Windows.Forms.DataGridView()
        Me.Column_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Attribut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Liste = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ContextMenuStrip_liste_variable = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SupprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Titre.Panel1.SuspendLayout()
        Me.SplitContainer_Titre.Panel2.SuspendLayout()
        Me.SplitContainer_Titre.SuspendLayout()
        Me.TabControl_DRANERO.SuspendLayout()
        Me.TabPage_Logo_Infos.SuspendLayout()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Nomenclature.SuspendLayout()
        CType(Me.DataGridView_Liste_variable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_liste_variable.SuspendLayout()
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
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.TabControl_DRANERO)
        Me.SplitContainer_Titre.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        '
        'Label_Titre
        '
        resources.ApplyResources(Me.Label_Titre, "Label_Titre")
        Me.Label_Titre.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label_Titre.Name = "Label_Titre"
        '
        'TabControl_DRANERO
        '
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_Logo_Infos)
        Me.TabControl_DRANERO.Controls.Add(Me.TabPage_Nomenclature)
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
        Me.TabPage_Logo_Infos.Controls.Add(Me.Button_Annuler)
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
        'Button_Annuler
        '
        resources.ApplyResources(Me.Button_Annuler, "Button_Annuler")
        Me.Button_Annuler.Name = "Button_Annuler"
        Me.Button_Annuler.UseVisualStyleBackColor = True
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
        'TabPage_Nomenclature
        '
        Me.TabPage_Nomenclature.Controls.Add(Me.Label8)
        Me.TabPage_Nomenclature.Controls.Add(Me.Button1)
        Me.TabPage_Nomenclature.Controls.Add(Me.Button_Save_datagridview_variable)
        Me.TabPage_Nomenclature.Controls.Add(Me.Button_Importer_mes_blocs)
        Me.TabPage_Nomenclature.Controls.Add(Me.Button_Open_Model)
        Me.TabPage_Nomenclature.Controls.Add(Me.DataGridView_Liste_variable)
        Me.TabPage_Nomenclature.Controls.Add(Me.Label16)
        Me.TabPage_Nomenclature.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.TabPage_Nomenclature, "TabPage_Nomenclature")
        Me.TabPage_Nomenclature.Name = "TabPage_Nomenclature"
        Me.TabPage_Nomenclature.UseVisualStyleBackColor = True
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label8.Name = "Label8"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button_Save_datagridview_variable
        '
        resources.ApplyResources(Me.Button_Save_datagridview_variable, "Button_Save_datagridview_variable")
        Me.Button_Save_datagridview_variable.Name = "Button_Save_datagridview_variable"
        Me.Button_Save_datagridview_variable.UseVisualStyleBackColor = True
        '
        'Button_Importer_mes_blocs
        '
        resources.ApplyResources(Me.Button_Importer_mes_blocs, "Button_Importer_mes_blocs")
        Me.Button_Importer_mes_blocs.Name = "Button_Importer_mes_blocs"
        Me.Button_Importer_mes_blocs.UseVisualStyleBackColor = True
        '
        'Button_Open_Model
        '
        resources.ApplyResources(Me.Button_Open_Model, "Button_Open_Model")
        Me.Button_Open_Model.Name = "Button_Open_Model"
        Me.Button_Open_Model.UseVisualStyleBackColor = True
        '
        'DataGridView_Liste_variable
        '
        Me.DataGridView_Liste_variable.AllowUserToAddRows = False
        Me.DataGridView_Liste_variable.AllowUserToDeleteRows = False
        Me.DataGridView_Liste_variable.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_Liste_variable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Liste_variable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Name, Me.Column_Attribut, Me.Column_Description, Me.Column_Liste})
        Me.DataGridView_Liste_variable.ContextMenuStrip = Me.ContextMenuStrip_liste_variable
        resources.ApplyResources(Me.DataGridView_Liste_variable, "DataGridView_Liste_variable")
        Me.DataGridView_Liste_variable.MultiSelect = False
        Me.DataGridView_Liste_variable.Name = "DataGridView_Liste_variable"
        Me.DataGridView_Liste_variable.RowHeadersVisible = False
        '
        'Column_Name
        '
        Me.Column_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_Name, "Column_Name")
        Me.Column_Name.Name = "Column_Name"
        '
        'Column_Attribut
        '
        Me.Column_Attribut.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_Attribut, "Column_Attribut")
        Me.Column_Attribut.Name = "Column_Attribut"
        '
        'Column_Description
        '
        Me.Column_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_Description, "Column_Description")
        Me.Column_Description.Name = "Column_Description"
        '
        'Column_Liste
        '
        Me.Column_Liste.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_Liste, "Column_Liste")
        Me.Column_Liste.Items.AddRange(New Object() {"Repère câble", "Section câble", "Type de câble", "Tenant", "Description", "Description2", "Description3", "Longueur", "Puissance", "Commentaire", "Commentaire2", "Commentaire3"})
        Me.Column_Liste.Name = "Column_Liste"
        '
        'ContextMenuStrip_liste_variable
        '
        Me.ContextMenuStrip_liste_variable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerToolStripMenuItem})
        Me.ContextMenuStrip_liste_variable.Name = "ContextMenuStrip_nomenclature"
        resources.ApplyResources(Me.ContextMenuStrip_liste_variable, "ContextMenuStrip_liste_variable")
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
        'OpenFileDialog_DWG
        '
        resources.ApplyResources(Me.OpenFileDialog_DWG, "OpenFileDialog_DWG")
        '
        'OpenFileDialog_JPG
        '
        resources.ApplyResources(Me.OpenFileDialog_JPG, "OpenFileDialog_JPG")
        '
        'Form_Parametre_Carnet_cables
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer_Titre)
        Me.Name = "Form_Parametre_Carnet_cables"
        Me.SplitContainer_Titre.Panel1.ResumeLayout(False)
        Me.SplitContainer_Titre.Panel1.PerformLayout()
        Me.SplitContainer_Titre.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Titre.ResumeLayout(False)
        Me.TabControl_DRANERO.ResumeLayout(False)
        Me.TabPage_Logo_Infos.ResumeLayout(False)
        Me.TabPage_Logo_Infos.PerformLayout()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Nomenclature.ResumeLayout(False)
        Me.TabPage_Nomenclature.PerformLayout()
        CType(Me.DataGridView_Liste_variable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_liste_variable.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_Importer_mes_blocs As Button
    Friend WithEvents DataGridView_Liste_variable As DataGridView
    Friend WithEvents ContextMenuStrip_liste_variable As ContextMenuStrip
    Friend WithEvents SupprimerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TextBox_Path_Logo As TextBox
    Friend WithEvents TextBox_Contact As TextBox
    Friend WithEvents TextBox_Ville As TextBox
    Friend WithEvents TextBox_Adresse As TextBox
    Friend WithEvents TextBox_Nom_Société As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Button_Annuler As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Button_Save As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Button_ouvrir As Button
    Friend WithEvents PictureBox_Logo As PictureBox
    Friend WithEvents Button_Open_Model As Button
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents OpenFileDialog_DWG As OpenFileDialog
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents TabPage_Nomenclature As TabPage
    Friend WithEvents Button_Save_datagridview_variable As Button
    Friend WithEvents Button_supprimer As Button
    Friend WithEvents OpenFileDialog_JPG As OpenFileDialog
    Friend WithEvents TabPage_Logo_Infos As TabPage
    Friend WithEvents Label_Titre As Label
    Friend WithEvents SplitContainer_Titre As SplitContainer
    Friend WithEvents TabControl_DRANERO As TabControl
    Friend WithEvents Column_Name As DataGridViewTextBoxColumn
    Friend WithEvents Column_Attribut As DataGridViewTextBoxColumn
    Friend WithEvents Column_Description As DataGridViewTextBoxColumn
    Friend WithEvents Column_Liste As DataGridViewComboBoxColumn
End Class
