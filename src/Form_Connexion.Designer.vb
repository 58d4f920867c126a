<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Connexion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Connexion))
        Me.OpenFileDialog_Licence = New System.Windows.Forms.OpenFileDialog()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBox_Email = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_DEMO = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_Clé_logiciel = New System.Windows.Forms.Label()
        Me.TextBox_Key = New System.Windows.Forms.TextBox()
        Me.Button_copier = New System.Windows.Forms.Button()
        Me.Button_demande_de_prix = New System.Windows.Forms.Button()
        Me.Label_Date_Dev = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog_Licence
        '
        Me.OpenFileDialog_Licence.FileName = "DRANERO"
        resources.ApplyResources(Me.OpenFileDialog_Licence, "OpenFileDialog_Licence")
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.Label_Date_Dev)
        Me.Panel3.Controls.Add(Me.Button2)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.PictureBox2)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.ForeColor = System.Drawing.Color.DarkRed
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.SystemColors.Menu
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Name = "Label4"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Image = My.Resources.Resources.Logo
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.TextBox_Email)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Button_DEMO)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'TextBox_Email
        '
        resources.ApplyResources(Me.TextBox_Email, "TextBox_Email")
        Me.TextBox_Email.Name = "TextBox_Email"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'Button_DEMO
        '
        Me.Button_DEMO.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.Button_DEMO, "Button_DEMO")
        Me.Button_DEMO.ForeColor = System.Drawing.Color.DarkRed
        Me.Button_DEMO.Name = "Button_DEMO"
        Me.Button_DEMO.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.SystemColors.Menu
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label_Clé_logiciel)
        Me.Panel1.Controls.Add(Me.TextBox_Key)
        Me.Panel1.Controls.Add(Me.Button_copier)
        Me.Panel1.Controls.Add(Me.Button_demande_de_prix)
        Me.Panel1.Name = "Panel1"
        '
        'Label_Clé_logiciel
        '
        resources.ApplyResources(Me.Label_Clé_logiciel, "Label_Clé_logiciel")
        Me.Label_Clé_logiciel.BackColor = System.Drawing.Color.Transparent
        Me.Label_Clé_logiciel.ForeColor = System.Drawing.Color.Black
        Me.Label_Clé_logiciel.Name = "Label_Clé_logiciel"
        '
        'TextBox_Key
        '
        resources.ApplyResources(Me.TextBox_Key, "TextBox_Key")
        Me.TextBox_Key.Name = "TextBox_Key"
        '
        'Button_copier
        '
        resources.ApplyResources(Me.Button_copier, "Button_copier")
        Me.Button_copier.ForeColor = System.Drawing.Color.Black
        Me.Button_copier.Name = "Button_copier"
        Me.Button_copier.UseVisualStyleBackColor = True
        '
        'Button_demande_de_prix
        '
        resources.ApplyResources(Me.Button_demande_de_prix, "Button_demande_de_prix")
        Me.Button_demande_de_prix.ForeColor = System.Drawing.Color.Black
        Me.Button_demande_de_prix.Name = "Button_demande_de_prix"
        Me.Button_demande_de_prix.UseVisualStyleBackColor = True
        '
        'Label_Date_Dev
        '
        resources.ApplyResources(Me.Label_Date_Dev, "Label_Date_Dev")
        Me.Label_Date_Dev.BackColor = System.Drawing.SystemColors.Menu
        Me.Label_Date_Dev.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Date_Dev.ForeColor = System.Drawing.Color.Black
        Me.Label_Date_Dev.Name = "Label_Date_Dev"
        '
        'Form_Connexion
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Connexion"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog_Licence As OpenFileDialog
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Button2 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TextBox_Email As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Button_DEMO As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label_Clé_logiciel As Label
    Friend WithEvents TextBox_Key As TextBox
    Friend WithEvents Button_copier As Button
    Friend WithEvents Button_demande_de_prix As Button
    Friend WithEvents Label_Date_Dev As Label
End Class
