Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_JDB_Schema_Elec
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_JDB_Schema_Elec))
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
        Me.SplitContainer_Titre = New System.Windows.Forms.SplitContainer()
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView_attributs = New System.Windows.Forms.DataGridView()
        Me.Column_Handle_bloc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_attributs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Valeur = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Test = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_JDB = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip_depart = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.SupprimerCelluleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EffacerLigneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.Column_Niveau = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.HANDLE_CONDUCTEUR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_DEPART = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_PROTECTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_JDB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_ACCESSOIRE_PROTECTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HANDLE_APRES_JDB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_Type_JDB = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_Nom_JDB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Position_Moins = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Position_Plus = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Long_Moins = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Long_plus = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Couleur = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.INTENSITE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DIFFERENTIEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPE_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.APRES_PROT = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE_APRES_PROT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ACCESSOIRE_PROTECTION = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE_ACCESSOIRE_PROTECTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Acc_JDB = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.REPERE_ACC_JDB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Titre.Panel1.SuspendLayout()
        Me.SplitContainer_Titre.Panel2.SuspendLayout()
        Me.SplitContainer_Titre.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridView_attributs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_JDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_depart.SuspendLayout()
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
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer_Titre.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        '
        'Label_Titre
        '
        resources.ApplyResources(Me.Label_Titre, "Label_Titre")
        Me.Label_Titre.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label_Titre.Name = "Label_Titre"
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DataGridView_JDB)
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView_attributs)
        '
        'panel1
        '
        Me.panel1.AllowDrop = True
        Me.panel1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.panel1.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.panel1, "panel1")
        Me.panel1.Name = "panel1"
        '
        'DataGridView_attributs
        '
        Me.DataGridView_attributs.AllowUserToAddRows = False
        Me.DataGridView_attributs.AllowUserToDeleteRows = False
        Me.DataGridView_attributs.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DataGridView_attributs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView_attributs.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_attributs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView_attributs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_attributs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Handle_bloc, Me.Column_attributs, Me.Column_Valeur, Me.Column_Test})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_attributs.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.DataGridView_attributs, "DataGridView_attributs")
        Me.DataGridView_attributs.Name = "DataGridView_attributs"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_attributs.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView_attributs.RowHeadersVisible = False
        '
        'Column_Handle_bloc
        '
        resources.ApplyResources(Me.Column_Handle_bloc, "Column_Handle_bloc")
        Me.Column_Handle_bloc.Name = "Column_Handle_bloc"
        Me.Column_Handle_bloc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_attributs
        '
        Me.Column_attributs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_attributs, "Column_attributs")
        Me.Column_attributs.Name = "Column_attributs"
        Me.Column_attributs.ReadOnly = True
        Me.Column_attributs.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Valeur
        '
        Me.Column_Valeur.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_Valeur, "Column_Valeur")
        Me.Column_Valeur.Name = "Column_Valeur"
        Me.Column_Valeur.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Test
        '
        resources.ApplyResources(Me.Column_Test, "Column_Test")
        Me.Column_Test.Name = "Column_Test"
        Me.Column_Test.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridView_JDB
        '
        Me.DataGridView_JDB.AllowDrop = True
        Me.DataGridView_JDB.AllowUserToAddRows = False
        Me.DataGridView_JDB.AllowUserToDeleteRows = False
        Me.DataGridView_JDB.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DataGridView_JDB.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView_JDB.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_JDB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView_JDB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_JDB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Niveau, Me.HANDLE_CONDUCTEUR, Me.HANDLE_DEPART, Me.HANDLE_PROTECTION, Me.HANDLE_JDB, Me.HANDLE_ACCESSOIRE_PROTECTION, Me.HANDLE_APRES_JDB, Me.TYPE_PROTECTION, Me.Column_Type_JDB, Me.Column_Nom_JDB, Me.Column_Position_Moins, Me.Column_Position_Plus, Me.Column_Long_Moins, Me.Column_Long_plus, Me.Column_Couleur, Me.PROTECTION, Me.REPERE, Me.INTENSITE, Me.DIFFERENTIEL, Me.TYPE, Me.TYPE_2, Me.TYPE_3, Me.APRES_PROT, Me.REPERE_APRES_PROT, Me.ACCESSOIRE_PROTECTION, Me.REPERE_ACCESSOIRE_PROTECTION, Me.Column_Acc_JDB, Me.REPERE_ACC_JDB})
        Me.DataGridView_JDB.ContextMenuStrip = Me.ContextMenuStrip_depart
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_JDB.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.DataGridView_JDB, "DataGridView_JDB")
        Me.DataGridView_JDB.Name = "DataGridView_JDB"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_JDB.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView_JDB.RowHeadersVisible = False
        '
        'ContextMenuStrip_depart
        '
        Me.ContextMenuStrip_depart.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip_depart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopierToolStripMenuItem, Me.CollerToolStripMenuItem, Me.ToolStripSeparator9, Me.SupprimerCelluleToolStripMenuItem, Me.EffacerLigneToolStripMenuItem})
        Me.ContextMenuStrip_depart.Name = "ContextMenuStrip_depart"
        resources.ApplyResources(Me.ContextMenuStrip_depart, "ContextMenuStrip_depart")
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
        'EffacerLigneToolStripMenuItem
        '
        Me.EffacerLigneToolStripMenuItem.Name = "EffacerLigneToolStripMenuItem"
        resources.ApplyResources(Me.EffacerLigneToolStripMenuItem, "EffacerLigneToolStripMenuItem")
        '
        'OpenFileDialog_JPG
        '
        resources.ApplyResources(Me.OpenFileDialog_JPG, "OpenFileDialog_JPG")
        '
        'OpenFileDialog_DWG
        '
        resources.ApplyResources(Me.OpenFileDialog_DWG, "OpenFileDialog_DWG")
        '
        'Column_Niveau
        '
        Me.Column_Niveau.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_Niveau.DisplayStyleForCurrentCellOnly = True
        Me.Column_Niveau.FillWeight = 150.0!
        Me.Column_Niveau.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Column_Niveau.Frozen = True
        resources.ApplyResources(Me.Column_Niveau, "Column_Niveau")
        Me.Column_Niveau.Items.AddRange(New Object() {"Niveau Haut", "Niveau Milieu", "Niveau Bas"})
        Me.Column_Niveau.Name = "Column_Niveau"
        Me.Column_Niveau.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'HANDLE_CONDUCTEUR
        '
        Me.HANDLE_CONDUCTEUR.Frozen = True
        resources.ApplyResources(Me.HANDLE_CONDUCTEUR, "HANDLE_CONDUCTEUR")
        Me.HANDLE_CONDUCTEUR.Name = "HANDLE_CONDUCTEUR"
        '
        'HANDLE_DEPART
        '
        Me.HANDLE_DEPART.Frozen = True
        resources.ApplyResources(Me.HANDLE_DEPART, "HANDLE_DEPART")
        Me.HANDLE_DEPART.Name = "HANDLE_DEPART"
        Me.HANDLE_DEPART.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_PROTECTION
        '
        Me.HANDLE_PROTECTION.Frozen = True
        resources.ApplyResources(Me.HANDLE_PROTECTION, "HANDLE_PROTECTION")
        Me.HANDLE_PROTECTION.Name = "HANDLE_PROTECTION"
        Me.HANDLE_PROTECTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_JDB
        '
        Me.HANDLE_JDB.Frozen = True
        resources.ApplyResources(Me.HANDLE_JDB, "HANDLE_JDB")
        Me.HANDLE_JDB.Name = "HANDLE_JDB"
        Me.HANDLE_JDB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_ACCESSOIRE_PROTECTION
        '
        Me.HANDLE_ACCESSOIRE_PROTECTION.Frozen = True
        resources.ApplyResources(Me.HANDLE_ACCESSOIRE_PROTECTION, "HANDLE_ACCESSOIRE_PROTECTION")
        Me.HANDLE_ACCESSOIRE_PROTECTION.Name = "HANDLE_ACCESSOIRE_PROTECTION"
        Me.HANDLE_ACCESSOIRE_PROTECTION.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HANDLE_APRES_JDB
        '
        Me.HANDLE_APRES_JDB.Frozen = True
        resources.ApplyResources(Me.HANDLE_APRES_JDB, "HANDLE_APRES_JDB")
        Me.HANDLE_APRES_JDB.Name = "HANDLE_APRES_JDB"
        Me.HANDLE_APRES_JDB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TYPE_PROTECTION
        '
        Me.TYPE_PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TYPE_PROTECTION.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.TYPE_PROTECTION.DisplayStyleForCurrentCellOnly = True
        Me.TYPE_PROTECTION.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TYPE_PROTECTION.Frozen = True
        resources.ApplyResources(Me.TYPE_PROTECTION, "TYPE_PROTECTION")
        Me.TYPE_PROTECTION.Items.AddRange(New Object() {"", "Mono", "Tétra", "Tri", "Uni+Neutre"})
        Me.TYPE_PROTECTION.Name = "TYPE_PROTECTION"
        Me.TYPE_PROTECTION.Sorted = True
        '
        'Column_Type_JDB
        '
        Me.Column_Type_JDB.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_Type_JDB.DisplayStyleForCurrentCellOnly = True
        Me.Column_Type_JDB.FillWeight = 300.0!
        Me.Column_Type_JDB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Column_Type_JDB.Frozen = True
        resources.ApplyResources(Me.Column_Type_JDB, "Column_Type_JDB")
        Me.Column_Type_JDB.Name = "Column_Type_JDB"
        '
        'Column_Nom_JDB
        '
        Me.Column_Nom_JDB.FillWeight = 300.0!
        Me.Column_Nom_JDB.Frozen = True
        resources.ApplyResources(Me.Column_Nom_JDB, "Column_Nom_JDB")
        Me.Column_Nom_JDB.Name = "Column_Nom_JDB"
        Me.Column_Nom_JDB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Position_Moins
        '
        Me.Column_Position_Moins.FillWeight = 50.0!
        Me.Column_Position_Moins.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Column_Position_Moins.Frozen = True
        resources.ApplyResources(Me.Column_Position_Moins, "Column_Position_Moins")
        Me.Column_Position_Moins.Name = "Column_Position_Moins"
        Me.Column_Position_Moins.Text = "-"
        Me.Column_Position_Moins.UseColumnTextForButtonValue = True
        '
        'Column_Position_Plus
        '
        Me.Column_Position_Plus.FillWeight = 50.0!
        Me.Column_Position_Plus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Column_Position_Plus.Frozen = True
        resources.ApplyResources(Me.Column_Position_Plus, "Column_Position_Plus")
        Me.Column_Position_Plus.Name = "Column_Position_Plus"
        Me.Column_Position_Plus.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column_Position_Plus.Text = "+"
        Me.Column_Position_Plus.UseColumnTextForButtonValue = True
        '
        'Column_Long_Moins
        '
        Me.Column_Long_Moins.FillWeight = 50.0!
        Me.Column_Long_Moins.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Column_Long_Moins.Frozen = True
        resources.ApplyResources(Me.Column_Long_Moins, "Column_Long_Moins")
        Me.Column_Long_Moins.Name = "Column_Long_Moins"
        Me.Column_Long_Moins.Text = "-"
        Me.Column_Long_Moins.UseColumnTextForButtonValue = True
        '
        'Column_Long_plus
        '
        Me.Column_Long_plus.FillWeight = 50.0!
        Me.Column_Long_plus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Column_Long_plus.Frozen = True
        resources.ApplyResources(Me.Column_Long_plus, "Column_Long_plus")
        Me.Column_Long_plus.Name = "Column_Long_plus"
        Me.Column_Long_plus.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column_Long_plus.Text = "+"
        Me.Column_Long_plus.UseColumnTextForButtonValue = True
        '
        'Column_Couleur
        '
        Me.Column_Couleur.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_Couleur.DisplayStyleForCurrentCellOnly = True
        Me.Column_Couleur.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Column_Couleur, "Column_Couleur")
        Me.Column_Couleur.Items.AddRange(New Object() {"Rouge", "Bleu", "Vert", "Cyan", "Magenta", "Jaune", "Marron", "Bleu foncé", "Vert/Marron", "Orange", "DuCalque"})
        Me.Column_Couleur.Name = "Column_Couleur"
        '
        'PROTECTION
        '
        Me.PROTECTION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PROTECTION.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.PROTECTION.DisplayStyleForCurrentCellOnly = True
        Me.PROTECTION.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.PROTECTION, "PROTECTION")
        Me.PROTECTION.Name = "PROTECTION"
        Me.PROTECTION.Sorted = True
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
        Me.TYPE_2.Name = "TYPE_2"
        Me.TYPE_2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TYPE_3
        '
        Me.TYPE_3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.TYPE_3, "TYPE_3")
        Me.TYPE_3.Name = "TYPE_3"
        Me.TYPE_3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'APRES_PROT
        '
        Me.APRES_PROT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.GreenYellow
        Me.APRES_PROT.DefaultCellStyle = DataGridViewCellStyle13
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
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.GreenYellow
        Me.REPERE_APRES_PROT.DefaultCellStyle = DataGridViewCellStyle14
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
        'Column_Acc_JDB
        '
        Me.Column_Acc_JDB.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Column_Acc_JDB.DisplayStyleForCurrentCellOnly = True
        resources.ApplyResources(Me.Column_Acc_JDB, "Column_Acc_JDB")
        Me.Column_Acc_JDB.Name = "Column_Acc_JDB"
        '
        'REPERE_ACC_JDB
        '
        Me.REPERE_ACC_JDB.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.REPERE_ACC_JDB, "REPERE_ACC_JDB")
        Me.REPERE_ACC_JDB.Name = "REPERE_ACC_JDB"
        Me.REPERE_ACC_JDB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Form_JDB_Schema_Elec
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer_Titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form_JDB_Schema_Elec"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer_Titre.Panel1.ResumeLayout(False)
        Me.SplitContainer_Titre.Panel1.PerformLayout()
        Me.SplitContainer_Titre.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Titre.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridView_attributs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_JDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_depart.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer_Titre As SplitContainer
    Friend WithEvents Label_Titre As Label
    Friend WithEvents OpenFileDialog_JPG As OpenFileDialog
    Friend WithEvents OpenFileDialog_DWG As OpenFileDialog
    Friend WithEvents DataGridView_attributs As DataGridView
    Private WithEvents panel1 As Panel
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents DataGridView_JDB As DataGridView
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ContextMenuStrip_depart As ContextMenuStrip
    Friend WithEvents CopierToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents SupprimerCelluleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Column_Handle_bloc As DataGridViewTextBoxColumn
    Friend WithEvents Column_attributs As DataGridViewTextBoxColumn
    Friend WithEvents Column_Valeur As DataGridViewTextBoxColumn
    Friend WithEvents Column_Test As DataGridViewTextBoxColumn
    Friend WithEvents EffacerLigneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Column_Niveau As DataGridViewComboBoxColumn
    Friend WithEvents HANDLE_CONDUCTEUR As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_DEPART As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_PROTECTION As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_JDB As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_ACCESSOIRE_PROTECTION As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_APRES_JDB As DataGridViewTextBoxColumn
    Friend WithEvents TYPE_PROTECTION As DataGridViewComboBoxColumn
    Friend WithEvents Column_Type_JDB As DataGridViewComboBoxColumn
    Friend WithEvents Column_Nom_JDB As DataGridViewTextBoxColumn
    Friend WithEvents Column_Position_Moins As DataGridViewButtonColumn
    Friend WithEvents Column_Position_Plus As DataGridViewButtonColumn
    Friend WithEvents Column_Long_Moins As DataGridViewButtonColumn
    Friend WithEvents Column_Long_plus As DataGridViewButtonColumn
    Friend WithEvents Column_Couleur As DataGridViewComboBoxColumn
    Friend WithEvents PROTECTION As DataGridViewComboBoxColumn
    Friend WithEvents REPERE As DataGridViewTextBoxColumn
    Friend WithEvents INTENSITE As DataGridViewTextBoxColumn
    Friend WithEvents DIFFERENTIEL As DataGridViewTextBoxColumn
    Friend WithEvents TYPE As DataGridViewTextBoxColumn
    Friend WithEvents TYPE_2 As DataGridViewTextBoxColumn
    Friend WithEvents TYPE_3 As DataGridViewTextBoxColumn
    Friend WithEvents APRES_PROT As DataGridViewComboBoxColumn
    Friend WithEvents REPERE_APRES_PROT As DataGridViewTextBoxColumn
    Friend WithEvents ACCESSOIRE_PROTECTION As DataGridViewComboBoxColumn
    Friend WithEvents REPERE_ACCESSOIRE_PROTECTION As DataGridViewTextBoxColumn
    Friend WithEvents Column_Acc_JDB As DataGridViewComboBoxColumn
    Friend WithEvents REPERE_ACC_JDB As DataGridViewTextBoxColumn
End Class
