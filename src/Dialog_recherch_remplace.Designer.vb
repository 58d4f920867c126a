<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_recherch_remplace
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
        Me.Label_rechercher = New System.Windows.Forms.Label()
        Me.TextBox_rechercher = New System.Windows.Forms.TextBox()
        Me.Label_remplacer = New System.Windows.Forms.Label()
        Me.TextBox_remplacer = New System.Windows.Forms.TextBox()
        Me.RadioButton_cellule_select = New System.Windows.Forms.RadioButton()
        Me.RadioButton_tout_tableau = New System.Windows.Forms.RadioButton()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(226, 136)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 6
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
        'Label_rechercher
        '
        Me.Label_rechercher.AutoSize = True
        Me.Label_rechercher.Location = New System.Drawing.Point(12, 16)
        Me.Label_rechercher.Name = "Label_rechercher"
        Me.Label_rechercher.Size = New System.Drawing.Size(68, 13)
        Me.Label_rechercher.TabIndex = 0
        Me.Label_rechercher.Text = "Rechercher :"
        '
        'TextBox_rechercher
        '
        Me.TextBox_rechercher.Location = New System.Drawing.Point(110, 13)
        Me.TextBox_rechercher.Name = "TextBox_rechercher"
        Me.TextBox_rechercher.Size = New System.Drawing.Size(262, 20)
        Me.TextBox_rechercher.TabIndex = 1
        '
        'Label_remplacer
        '
        Me.Label_remplacer.AutoSize = True
        Me.Label_remplacer.Location = New System.Drawing.Point(12, 46)
        Me.Label_remplacer.Name = "Label_remplacer"
        Me.Label_remplacer.Size = New System.Drawing.Size(84, 13)
        Me.Label_remplacer.TabIndex = 2
        Me.Label_remplacer.Text = "Remplacer par :"
        '
        'TextBox_remplacer
        '
        Me.TextBox_remplacer.Location = New System.Drawing.Point(110, 43)
        Me.TextBox_remplacer.Name = "TextBox_remplacer"
        Me.TextBox_remplacer.Size = New System.Drawing.Size(262, 20)
        Me.TextBox_remplacer.TabIndex = 3
        '
        'RadioButton_cellule_select
        '
        Me.RadioButton_cellule_select.AutoSize = True
        Me.RadioButton_cellule_select.Checked = True
        Me.RadioButton_cellule_select.Location = New System.Drawing.Point(15, 80)
        Me.RadioButton_cellule_select.Name = "RadioButton_cellule_select"
        Me.RadioButton_cellule_select.Size = New System.Drawing.Size(230, 17)
        Me.RadioButton_cellule_select.TabIndex = 4
        Me.RadioButton_cellule_select.TabStop = True
        Me.RadioButton_cellule_select.Text = "Uniquement dans les cellules sélectionnées"
        Me.RadioButton_cellule_select.UseVisualStyleBackColor = True
        '
        'RadioButton_tout_tableau
        '
        Me.RadioButton_tout_tableau.AutoSize = True
        Me.RadioButton_tout_tableau.Location = New System.Drawing.Point(15, 104)
        Me.RadioButton_tout_tableau.Name = "RadioButton_tout_tableau"
        Me.RadioButton_tout_tableau.Size = New System.Drawing.Size(180, 17)
        Me.RadioButton_tout_tableau.TabIndex = 5
        Me.RadioButton_tout_tableau.Text = "Dans tout le tableau des départs"
        Me.RadioButton_tout_tableau.UseVisualStyleBackColor = True
        '
        'Dialog_recherch_remplace
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(384, 177)
        Me.Controls.Add(Me.Label_rechercher)
        Me.Controls.Add(Me.TextBox_rechercher)
        Me.Controls.Add(Me.Label_remplacer)
        Me.Controls.Add(Me.TextBox_remplacer)
        Me.Controls.Add(Me.RadioButton_cellule_select)
        Me.Controls.Add(Me.RadioButton_tout_tableau)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_recherch_remplace"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rechercher et remplacer"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents Label_rechercher As Label
    Friend WithEvents TextBox_rechercher As TextBox
    Friend WithEvents Label_remplacer As Label
    Friend WithEvents TextBox_remplacer As TextBox
    Friend WithEvents RadioButton_cellule_select As RadioButton
    Friend WithEvents RadioButton_tout_tableau As RadioButton
End Class
