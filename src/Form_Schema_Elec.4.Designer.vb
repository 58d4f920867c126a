Partial Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button_creation_presentation As System.Windows.Forms.Button
    Friend WithEvents Button_Creation_carnet_cable As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CopierLigneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip_Undo_Depart As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton6 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_open_verif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem_Doublon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox_Nbre_folio As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TextBox_nom_societe As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Adresse As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Code_postal_et_ville As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Contact As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Button_Maj_Info_Societe As System.Windows.Forms.Button
    Friend WithEvents Button_Note_de_calcul As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TabPage_info As System.Windows.Forms.TabPage
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Régime_de_neutre As System.Windows.Forms.TextBox
    Friend WithEvents Label34aaa As System.Windows.Forms.Label
    Friend WithEvents TextBox_IK2 As System.Windows.Forms.TextBox
    Friend WithEvents Label33fdbfdd As System.Windows.Forms.Label
    Friend WithEvents TextBox_IK1 As System.Windows.Forms.TextBox
    Friend WithEvents Label32fdfd As System.Windows.Forms.Label
    Friend WithEvents ToolStrip_Icones As System.Windows.Forms.ToolStrip
    Friend WithEvents OuvrirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EnregistrerToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimerToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_Texte_haut As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton11 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchémaElectriqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NouveauToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton_fichier As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents OuvrirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NouveauToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EnregistrerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnregistrerSousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImpressionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuitterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


End Class
