<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Import_Depuis_Plan_Dimplantations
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Import_Depuis_Plan_Dimplantations))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer_Titre = New System.Windows.Forms.SplitContainer()
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DataGridView_Carnet_Cables = New System.Windows.Forms.DataGridView()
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
        Me.Button_actualiser_colonne = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox_Liste_tenant = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_Masquer_texte = New System.Windows.Forms.Button()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Titre.Panel1.SuspendLayout()
        Me.SplitContainer_Titre.Panel2.SuspendLayout()
        Me.SplitContainer_Titre.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridView_Carnet_Cables, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer_Titre.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        '
        'Label_Titre
        '
        resources.ApplyResources(Me.Label_Titre, "Label_Titre")
        Me.Label_Titre.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label_Titre.Name = "Label_Titre"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridView_Carnet_Cables)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button_actualiser_colonne)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ComboBox_Liste_tenant)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button_Masquer_texte)
        '
        'DataGridView_Carnet_Cables
        '
        Me.DataGridView_Carnet_Cables.AllowDrop = True
        Me.DataGridView_Carnet_Cables.AllowUserToAddRows = False
        Me.DataGridView_Carnet_Cables.AllowUserToDeleteRows = False
        Me.DataGridView_Carnet_Cables.AllowUserToResizeRows = False
        Me.DataGridView_Carnet_Cables.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_Carnet_Cables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Carnet_Cables.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Handel, Me.Column_Reperer, Me.Column_Section, Me.Column_Type, Me.Column_Armoire, Me.Column_Description, Me.Column_Puissance, Me.Column_Longueur, Me.Column_Commentaire, Me.Column_Vérification, Me.Column_X, Me.Column_Y})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Carnet_Cables.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridView_Carnet_Cables, "DataGridView_Carnet_Cables")
        Me.DataGridView_Carnet_Cables.MultiSelect = False
        Me.DataGridView_Carnet_Cables.Name = "DataGridView_Carnet_Cables"
        Me.DataGridView_Carnet_Cables.RowHeadersVisible = False
        Me.DataGridView_Carnet_Cables.RowTemplate.Height = 20
        '
        'Column_Handel
        '
        Me.Column_Handel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Handel, "Column_Handel")
        Me.Column_Handel.Name = "Column_Handel"
        Me.Column_Handel.ReadOnly = True
        '
        'Column_Reperer
        '
        Me.Column_Reperer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Reperer, "Column_Reperer")
        Me.Column_Reperer.Name = "Column_Reperer"
        Me.Column_Reperer.ReadOnly = True
        '
        'Column_Section
        '
        Me.Column_Section.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Section, "Column_Section")
        Me.Column_Section.Name = "Column_Section"
        Me.Column_Section.ReadOnly = True
        '
        'Column_Type
        '
        Me.Column_Type.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Type, "Column_Type")
        Me.Column_Type.Name = "Column_Type"
        Me.Column_Type.ReadOnly = True
        '
        'Column_Armoire
        '
        Me.Column_Armoire.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Armoire, "Column_Armoire")
        Me.Column_Armoire.Name = "Column_Armoire"
        Me.Column_Armoire.ReadOnly = True
        '
        'Column_Description
        '
        Me.Column_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Description, "Column_Description")
        Me.Column_Description.Name = "Column_Description"
        Me.Column_Description.ReadOnly = True
        '
        'Column_Puissance
        '
        Me.Column_Puissance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Puissance, "Column_Puissance")
        Me.Column_Puissance.Name = "Column_Puissance"
        '
        'Column_Longueur
        '
        Me.Column_Longueur.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Longueur, "Column_Longueur")
        Me.Column_Longueur.Name = "Column_Longueur"
        '
        'Column_Commentaire
        '
        Me.Column_Commentaire.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Commentaire, "Column_Commentaire")
        Me.Column_Commentaire.Name = "Column_Commentaire"
        '
        'Column_Vérification
        '
        Me.Column_Vérification.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Vérification, "Column_Vérification")
        Me.Column_Vérification.Name = "Column_Vérification"
        Me.Column_Vérification.ReadOnly = True
        '
        'Column_X
        '
        Me.Column_X.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_X, "Column_X")
        Me.Column_X.Name = "Column_X"
        Me.Column_X.ReadOnly = True
        '
        'Column_Y
        '
        Me.Column_Y.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Column_Y, "Column_Y")
        Me.Column_Y.Name = "Column_Y"
        Me.Column_Y.ReadOnly = True
        '
        'Button_actualiser_colonne
        '
        resources.ApplyResources(Me.Button_actualiser_colonne, "Button_actualiser_colonne")
        Me.Button_actualiser_colonne.Name = "Button_actualiser_colonne"
        Me.Button_actualiser_colonne.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox_Liste_tenant
        '
        Me.ComboBox_Liste_tenant.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox_Liste_tenant, "ComboBox_Liste_tenant")
        Me.ComboBox_Liste_tenant.Name = "ComboBox_Liste_tenant"
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Name = "Label1"
        '
        'Button_Masquer_texte
        '
        resources.ApplyResources(Me.Button_Masquer_texte, "Button_Masquer_texte")
        Me.Button_Masquer_texte.Name = "Button_Masquer_texte"
        Me.Button_Masquer_texte.UseVisualStyleBackColor = True
        '
        'OpenFileDialog_JPG
        '
        resources.ApplyResources(Me.OpenFileDialog_JPG, "OpenFileDialog_JPG")
        '
        'OpenFileDialog_DWG
        '
        resources.ApplyResources(Me.OpenFileDialog_DWG, "OpenFileDialog_DWG")
        '
        'Form_Import_Depuis_Plan_Dimplantations
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer_Titre)
        Me.Name = "Form_Import_Depuis_Plan_Dimplantations"
        Me.SplitContainer_Titre.Panel1.ResumeLayout(False)
        Me.SplitContainer_Titre.Panel1.PerformLayout()
        Me.SplitContainer_Titre.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Titre.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridView_Carnet_Cables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer_Titre As System.Windows.Forms.SplitContainer
    Friend WithEvents Label_Titre As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView_Carnet_Cables As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog_JPG As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialog_DWG As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Masquer_texte As System.Windows.Forms.Button
    Friend WithEvents ComboBox_Liste_tenant As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Column_Handel As DataGridViewTextBoxColumn
    Friend WithEvents Column_Reperer As DataGridViewTextBoxColumn
    Friend WithEvents Column_Section As DataGridViewTextBoxColumn
    Friend WithEvents Column_Type As DataGridViewTextBoxColumn
    Friend WithEvents Column_Armoire As DataGridViewTextBoxColumn
    Friend WithEvents Column_Description As DataGridViewTextBoxColumn
    Friend WithEvents Column_Puissance As DataGridViewTextBoxColumn
    Friend WithEvents Column_Longueur As DataGridViewTextBoxColumn
    Friend WithEvents Column_Commentaire As DataGridViewTextBoxColumn
    Friend WithEvents Column_Vérification As DataGridViewTextBoxColumn
    Friend WithEvents Column_X As DataGridViewTextBoxColumn
    Friend WithEvents Column_Y As DataGridViewTextBoxColumn
    Friend WithEvents Button_actualiser_colonne As Button
End Class
