Partial Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_disj As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_Texte_Prot As System.Windows.Forms.TextBox
    Friend WithEvents Label_exemple_tel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox_texte_tel As System.Windows.Forms.TextBox
    Friend WithEvents Label_exemple_Prot As System.Windows.Forms.Label
    Friend WithEvents CheckBox_tel As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_contacteur As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage_Indice As System.Windows.Forms.TabPage
    Friend WithEvents Button_Valid_Cartouche As System.Windows.Forms.Button
    Friend WithEvents DataGridView_Indice As System.Windows.Forms.DataGridView
    Friend WithEvents Button_save_info_logo As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button_Valider_Info_Affaire As System.Windows.Forms.Button
    Friend WithEvents Column_Indice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Dessiné As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Verifié As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Approuvé As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox_Folio_MX As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton_Lettre_MX As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Numero_MX As System.Windows.Forms.RadioButton
    Friend WithEvents Label_exemple_MX As System.Windows.Forms.Label
    Friend WithEvents TextBox_Texte_MX As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TabPage_Les_Folios As System.Windows.Forms.TabPage
    Friend WithEvents ToolStrip_Ajout_Folio As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Nouveau_FOLIO_ToolStripButton_Ajouter As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPage_Départs As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView_Départs As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripButton_Inserer_dwg As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip_depart As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_dupliquer_aval As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_supp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SupprimerCelluleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_dupliquer_amont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage_Outils As System.Windows.Forms.TabPage

End Class
