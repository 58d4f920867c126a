<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_Importer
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
        Me.Label_source = New System.Windows.Forms.Label()
        Me.RadioButton_Bloc = New System.Windows.Forms.RadioButton()
        Me.RadioButton_texte = New System.Windows.Forms.RadioButton()
        Me.RadioButton_carnet_cable_dranero = New System.Windows.Forms.RadioButton()
        Me.RadioButton_excel = New System.Windows.Forms.RadioButton()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(226, 160)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 5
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
        'Label_source
        '
        Me.Label_source.AutoSize = True
        Me.Label_source.Location = New System.Drawing.Point(12, 12)
        Me.Label_source.Name = "Label_source"
        Me.Label_source.Size = New System.Drawing.Size(215, 13)
        Me.Label_source.TabIndex = 0
        Me.Label_source.Text = "Choisissez la source de l'importation :"
        '
        'RadioButton_Bloc
        '
        Me.RadioButton_Bloc.AutoSize = True
        Me.RadioButton_Bloc.Checked = True
        Me.RadioButton_Bloc.Location = New System.Drawing.Point(24, 40)
        Me.RadioButton_Bloc.Name = "RadioButton_Bloc"
        Me.RadioButton_Bloc.Size = New System.Drawing.Size(205, 17)
        Me.RadioButton_Bloc.TabIndex = 1
        Me.RadioButton_Bloc.TabStop = True
        Me.RadioButton_Bloc.Text = "Les blocs d'un fichier DWG"
        Me.RadioButton_Bloc.UseVisualStyleBackColor = True
        '
        'RadioButton_texte
        '
        Me.RadioButton_texte.AutoSize = True
        Me.RadioButton_texte.Location = New System.Drawing.Point(24, 68)
        Me.RadioButton_texte.Name = "RadioButton_texte"
        Me.RadioButton_texte.Size = New System.Drawing.Size(205, 17)
        Me.RadioButton_texte.TabIndex = 2
        Me.RadioButton_texte.Text = "Les textes d'un fichier DWG"
        Me.RadioButton_texte.UseVisualStyleBackColor = True
        '
        'RadioButton_carnet_cable_dranero
        '
        Me.RadioButton_carnet_cable_dranero.AutoSize = True
        Me.RadioButton_carnet_cable_dranero.Location = New System.Drawing.Point(24, 96)
        Me.RadioButton_carnet_cable_dranero.Name = "RadioButton_carnet_cable_dranero"
        Me.RadioButton_carnet_cable_dranero.Size = New System.Drawing.Size(320, 17)
        Me.RadioButton_carnet_cable_dranero.TabIndex = 3
        Me.RadioButton_carnet_cable_dranero.Text = "Les câbles d'un plan d'implantation DRANERO-BrasaNix"
        Me.RadioButton_carnet_cable_dranero.UseVisualStyleBackColor = True
        '
        'RadioButton_excel
        '
        Me.RadioButton_excel.AutoSize = True
        Me.RadioButton_excel.Location = New System.Drawing.Point(24, 124)
        Me.RadioButton_excel.Name = "RadioButton_excel"
        Me.RadioButton_excel.Size = New System.Drawing.Size(205, 17)
        Me.RadioButton_excel.TabIndex = 4
        Me.RadioButton_excel.Text = "Un fichier Excel"
        Me.RadioButton_excel.UseVisualStyleBackColor = True
        '
        'Dialog_Importer
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(384, 201)
        Me.Controls.Add(Me.Label_source)
        Me.Controls.Add(Me.RadioButton_Bloc)
        Me.Controls.Add(Me.RadioButton_texte)
        Me.Controls.Add(Me.RadioButton_carnet_cable_dranero)
        Me.Controls.Add(Me.RadioButton_excel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_Importer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Importer dans le carnet de câbles"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents Label_source As Label
    Friend WithEvents RadioButton_Bloc As RadioButton
    Friend WithEvents RadioButton_texte As RadioButton
    Friend WithEvents RadioButton_carnet_cable_dranero As RadioButton
    Friend WithEvents RadioButton_excel As RadioButton
End Class
