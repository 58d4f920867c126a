<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_Importer_texte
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
        Me.Label_calques = New System.Windows.Forms.Label()
        Me.CheckedListBox_liste_cable = New System.Windows.Forms.CheckedListBox()
        Me.Label_filtre = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox_doublon = New System.Windows.Forms.CheckBox()
        Me.CheckBox_doublon_calques = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(276, 370)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 7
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
        'Label_calques
        '
        Me.Label_calques.AutoSize = True
        Me.Label_calques.Location = New System.Drawing.Point(12, 12)
        Me.Label_calques.Name = "Label_calques"
        Me.Label_calques.Size = New System.Drawing.Size(200, 13)
        Me.Label_calques.TabIndex = 0
        Me.Label_calques.Text = "Calques dont les textes sont importés :"
        '
        'CheckedListBox_liste_cable
        '
        Me.CheckedListBox_liste_cable.CheckOnClick = True
        Me.CheckedListBox_liste_cable.FormattingEnabled = True
        Me.CheckedListBox_liste_cable.Location = New System.Drawing.Point(12, 32)
        Me.CheckedListBox_liste_cable.Name = "CheckedListBox_liste_cable"
        Me.CheckedListBox_liste_cable.Size = New System.Drawing.Size(410, 184)
        Me.CheckedListBox_liste_cable.TabIndex = 1
        '
        'Label_filtre
        '
        Me.Label_filtre.AutoSize = True
        Me.Label_filtre.Location = New System.Drawing.Point(12, 232)
        Me.Label_filtre.Name = "Label_filtre"
        Me.Label_filtre.Size = New System.Drawing.Size(330, 13)
        Me.Label_filtre.TabIndex = 2
        Me.Label_filtre.Text = "Importer uniquement les textes contenant (vide = tous les textes) :"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 252)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(410, 20)
        Me.TextBox1.TabIndex = 3
        '
        'CheckBox_doublon
        '
        Me.CheckBox_doublon.AutoSize = True
        Me.CheckBox_doublon.Location = New System.Drawing.Point(12, 286)
        Me.CheckBox_doublon.Name = "CheckBox_doublon"
        Me.CheckBox_doublon.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox_doublon.TabIndex = 4
        Me.CheckBox_doublon.Text = "Ne pas importer les textes déjà présents dans le tableau"
        Me.CheckBox_doublon.UseVisualStyleBackColor = True
        '
        'CheckBox_doublon_calques
        '
        Me.CheckBox_doublon_calques.AutoSize = True
        Me.CheckBox_doublon_calques.Location = New System.Drawing.Point(32, 310)
        Me.CheckBox_doublon_calques.Name = "CheckBox_doublon_calques"
        Me.CheckBox_doublon_calques.Size = New System.Drawing.Size(330, 17)
        Me.CheckBox_doublon_calques.TabIndex = 5
        Me.CheckBox_doublon_calques.Text = "Doublon uniquement si le même texte est sur le même calque"
        Me.CheckBox_doublon_calques.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(12, 338)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(360, 17)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Séparer chaque ligne des textes multilignes dans une colonne"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Dialog_Importer_texte
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(434, 411)
        Me.Controls.Add(Me.Label_calques)
        Me.Controls.Add(Me.CheckedListBox_liste_cable)
        Me.Controls.Add(Me.Label_filtre)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CheckBox_doublon)
        Me.Controls.Add(Me.CheckBox_doublon_calques)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_Importer_texte"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Importer les textes d'un fichier DWG"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents Label_calques As Label
    Friend WithEvents CheckedListBox_liste_cable As CheckedListBox
    Friend WithEvents Label_filtre As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents CheckBox_doublon As CheckBox
    Friend WithEvents CheckBox_doublon_calques As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
End Class
