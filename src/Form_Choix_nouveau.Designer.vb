<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Choix_nouveau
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Choix_nouveau))
        Me.Button_conception_auto = New System.Windows.Forms.Button()
        Me.Button_manuel = New System.Windows.Forms.Button()
        Me.PictureBox_Auto = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Manuel = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox_excel = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox_Auto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Manuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_excel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_conception_auto
        '
        Me.Button_conception_auto.BackColor = System.Drawing.Color.LightGreen
        Me.Button_conception_auto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_conception_auto.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_conception_auto.Location = New System.Drawing.Point(54, 39)
        Me.Button_conception_auto.Name = "Button_conception_auto"
        Me.Button_conception_auto.Size = New System.Drawing.Size(611, 398)
        Me.Button_conception_auto.TabIndex = 100
        Me.Button_conception_auto.TabStop = False
        Me.Button_conception_auto.Text = vbCrLf & "Schéma Electrique  " & vbCrLf & "Conception Automatisé"
        Me.Button_conception_auto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button_conception_auto.UseVisualStyleBackColor = False
        '
        'Button_manuel
        '
        Me.Button_manuel.BackColor = System.Drawing.Color.Moccasin
        Me.Button_manuel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_manuel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_manuel.Location = New System.Drawing.Point(700, 39)
        Me.Button_manuel.Name = "Button_manuel"
        Me.Button_manuel.Size = New System.Drawing.Size(611, 398)
        Me.Button_manuel.TabIndex = 101
        Me.Button_manuel.Text = vbCrLf & "Schéma Electrique " & vbCrLf & "Conception Manuel"
        Me.Button_manuel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button_manuel.UseVisualStyleBackColor = False
        '
        'PictureBox_Auto
        '
        Me.PictureBox_Auto.Image = Global.DordeZa.My.Resources.Resources.AUTO_1
        Me.PictureBox_Auto.Location = New System.Drawing.Point(98, 113)
        Me.PictureBox_Auto.Name = "PictureBox_Auto"
        Me.PictureBox_Auto.Size = New System.Drawing.Size(518, 269)
        Me.PictureBox_Auto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_Auto.TabIndex = 2
        Me.PictureBox_Auto.TabStop = False
        '
        'PictureBox_Manuel
        '
        Me.PictureBox_Manuel.Image = Global.DordeZa.My.Resources.Resources.manuel
        Me.PictureBox_Manuel.Location = New System.Drawing.Point(750, 113)
        Me.PictureBox_Manuel.Name = "PictureBox_Manuel"
        Me.PictureBox_Manuel.Size = New System.Drawing.Size(518, 269)
        Me.PictureBox_Manuel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_Manuel.TabIndex = 3
        Me.PictureBox_Manuel.TabStop = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Moccasin
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(54, 455)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(611, 398)
        Me.Button1.TabIndex = 102
        Me.Button1.Text = vbCrLf & "Schéma Electrique " & vbCrLf & "EXCEL"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'PictureBox_excel
        '
        Me.PictureBox_excel.Image = CType(resources.GetObject("PictureBox_excel.Image"), System.Drawing.Image)
        Me.PictureBox_excel.Location = New System.Drawing.Point(98, 523)
        Me.PictureBox_excel.Name = "PictureBox_excel"
        Me.PictureBox_excel.Size = New System.Drawing.Size(518, 269)
        Me.PictureBox_excel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_excel.TabIndex = 103
        Me.PictureBox_excel.TabStop = False
        '
        'Form_Choix_nouveau
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(1365, 804)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox_excel)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox_Manuel)
        Me.Controls.Add(Me.PictureBox_Auto)
        Me.Controls.Add(Me.Button_manuel)
        Me.Controls.Add(Me.Button_conception_auto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Choix_nouveau"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choisir votre mode de conception"
        CType(Me.PictureBox_Auto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Manuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_excel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_conception_auto As Button
    Friend WithEvents Button_manuel As Button
    Friend WithEvents PictureBox_Auto As PictureBox
    Friend WithEvents PictureBox_Manuel As PictureBox
    Friend WithEvents Button1 As Button
    Friend WithEvents PictureBox_excel As PictureBox
End Class
