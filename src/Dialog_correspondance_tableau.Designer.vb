<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_correspondance_tableau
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
        Me.Label_correspondance = New System.Windows.Forms.Label()
        Me.DataGridView_correspondance = New System.Windows.Forms.DataGridView()
        Me.Column_texte_Departs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_texte_Import = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column_NAME_Import = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridView_correspondance, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(376, 340)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 2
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
        'Label_correspondance
        '
        Me.Label_correspondance.AutoSize = True
        Me.Label_correspondance.Location = New System.Drawing.Point(12, 12)
        Me.Label_correspondance.Name = "Label_correspondance"
        Me.Label_correspondance.Size = New System.Drawing.Size(420, 13)
        Me.Label_correspondance.TabIndex = 0
        Me.Label_correspondance.Text = "Choisissez pour chaque champ du départ la colonne du carnet de câbles à importer :"
        '
        'DataGridView_correspondance
        '
        Me.DataGridView_correspondance.AllowUserToAddRows = False
        Me.DataGridView_correspondance.AllowUserToDeleteRows = False
        Me.DataGridView_correspondance.AllowUserToResizeRows = False
        Me.DataGridView_correspondance.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView_correspondance.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_correspondance.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_texte_Departs, Me.Column_texte_Import, Me.Column_NAME_Import})
        Me.DataGridView_correspondance.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView_correspondance.Location = New System.Drawing.Point(12, 34)
        Me.DataGridView_correspondance.MultiSelect = False
        Me.DataGridView_correspondance.Name = "DataGridView_correspondance"
        Me.DataGridView_correspondance.RowHeadersVisible = False
        Me.DataGridView_correspondance.Size = New System.Drawing.Size(510, 294)
        Me.DataGridView_correspondance.TabIndex = 1
        '
        'Column_texte_Departs
        '
        Me.Column_texte_Departs.HeaderText = "Champ du départ"
        Me.Column_texte_Departs.Name = "Column_texte_Departs"
        Me.Column_texte_Departs.ReadOnly = True
        Me.Column_texte_Departs.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column_texte_Departs.Width = 200
        '
        'Column_texte_Import
        '
        Me.Column_texte_Import.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column_texte_Import.HeaderText = "Colonne du carnet de câbles"
        Me.Column_texte_Import.Name = "Column_texte_Import"
        '
        'Column_NAME_Import
        '
        Me.Column_NAME_Import.HeaderText = "Nom de la colonne"
        Me.Column_NAME_Import.Name = "Column_NAME_Import"
        Me.Column_NAME_Import.ReadOnly = True
        Me.Column_NAME_Import.Visible = False
        '
        'Dialog_correspondance_tableau
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(534, 381)
        Me.Controls.Add(Me.Label_correspondance)
        Me.Controls.Add(Me.DataGridView_correspondance)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_correspondance_tableau"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correspondance des colonnes"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DataGridView_correspondance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents Label_correspondance As Label
    Friend WithEvents DataGridView_correspondance As DataGridView
    Friend WithEvents Column_texte_Departs As DataGridViewTextBoxColumn
    Friend WithEvents Column_texte_Import As DataGridViewComboBoxColumn
    Friend WithEvents Column_NAME_Import As DataGridViewTextBoxColumn
End Class
