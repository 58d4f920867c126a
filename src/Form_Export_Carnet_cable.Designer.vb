<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Export_Carnet_cable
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Export_Carnet_cable))
        Me.SplitContainer_Titre = New System.Windows.Forms.SplitContainer()
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_precedent = New System.Windows.Forms.Button()
        Me.Button_suivant = New System.Windows.Forms.Button()
        Me.PictureBox_carnet_cable = New System.Windows.Forms.PictureBox()
        Me.Button_créer_carnet_cable = New System.Windows.Forms.Button()
        Me.Button_ouvrir = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ImageList_exporter = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_JPG = New System.Windows.Forms.OpenFileDialog()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Titre.Panel1.SuspendLayout()
        Me.SplitContainer_Titre.Panel2.SuspendLayout()
        Me.SplitContainer_Titre.SuspendLayout()
        CType(Me.PictureBox_carnet_cable, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.Button_precedent)
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.Button_suivant)
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.PictureBox_carnet_cable)
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.Button_créer_carnet_cable)
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.Button_ouvrir)
        Me.SplitContainer_Titre.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer_Titre.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        '
        'Label_Titre
        '
        resources.ApplyResources(Me.Label_Titre, "Label_Titre")
        Me.Label_Titre.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label_Titre.Name = "Label_Titre"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Name = "Label1"
        '
        'Button_precedent
        '
        resources.ApplyResources(Me.Button_precedent, "Button_precedent")
        Me.Button_precedent.Name = "Button_precedent"
        Me.Button_precedent.UseVisualStyleBackColor = True
        '
        'Button_suivant
        '
        resources.ApplyResources(Me.Button_suivant, "Button_suivant")
        Me.Button_suivant.Name = "Button_suivant"
        Me.Button_suivant.UseVisualStyleBackColor = True
        '
        'PictureBox_carnet_cable
        '
        resources.ApplyResources(Me.PictureBox_carnet_cable, "PictureBox_carnet_cable")
        Me.PictureBox_carnet_cable.Name = "PictureBox_carnet_cable"
        Me.PictureBox_carnet_cable.TabStop = False
        '
        'Button_créer_carnet_cable
        '
        resources.ApplyResources(Me.Button_créer_carnet_cable, "Button_créer_carnet_cable")
        Me.Button_créer_carnet_cable.Name = "Button_créer_carnet_cable"
        Me.Button_créer_carnet_cable.UseVisualStyleBackColor = True
        '
        'Button_ouvrir
        '
        resources.ApplyResources(Me.Button_ouvrir, "Button_ouvrir")
        Me.Button_ouvrir.Name = "Button_ouvrir"
        Me.Button_ouvrir.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label7.Name = "Label7"
        '
        'ImageList_exporter
        '
        Me.ImageList_exporter.ImageStream = CType(resources.GetObject("ImageList_exporter.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_exporter.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_exporter.Images.SetKeyName(0, "DRANERO_Repere_cable_T1")
        Me.ImageList_exporter.Images.SetKeyName(1, "DRANERO_Repere_cable_T2")
        Me.ImageList_exporter.Images.SetKeyName(2, "DRANERO_Repere_cable_T3")
        Me.ImageList_exporter.Images.SetKeyName(3, "DRANERO_Repere_cable_T4")
        Me.ImageList_exporter.Images.SetKeyName(4, "DRANERO_Repere_cable_T5")
        Me.ImageList_exporter.Images.SetKeyName(5, "DRANERO_Repere_cable_T6")
        Me.ImageList_exporter.Images.SetKeyName(6, "DRANERO_Repere_cable_T7")
        Me.ImageList_exporter.Images.SetKeyName(7, "DRANERO_Repere_cable_T8")
        Me.ImageList_exporter.Images.SetKeyName(8, "DRANERO_Repere_cable_T9")
        '
        'OpenFileDialog_DWG
        '
        resources.ApplyResources(Me.OpenFileDialog_DWG, "OpenFileDialog_DWG")
        '
        'OpenFileDialog_JPG
        '
        resources.ApplyResources(Me.OpenFileDialog_JPG, "OpenFileDialog_JPG")
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.ImageList2, "ImageList2")
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'Form_Export_Carnet_cable
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer_Titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Export_Carnet_cable"
        Me.ShowInTaskbar = False
        Me.SplitContainer_Titre.Panel1.ResumeLayout(False)
        Me.SplitContainer_Titre.Panel1.PerformLayout()
        Me.SplitContainer_Titre.Panel2.ResumeLayout(False)
        Me.SplitContainer_Titre.Panel2.PerformLayout()
        CType(Me.SplitContainer_Titre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Titre.ResumeLayout(False)
        CType(Me.PictureBox_carnet_cable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList_exporter As ImageList
    Friend WithEvents OpenFileDialog_DWG As OpenFileDialog
    Friend WithEvents OpenFileDialog_JPG As OpenFileDialog
    Friend WithEvents Label_Titre As Label
    Friend WithEvents SplitContainer_Titre As SplitContainer
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents Button_precedent As Button
    Friend WithEvents Button_suivant As Button
    Friend WithEvents PictureBox_carnet_cable As PictureBox
    Friend WithEvents Button_créer_carnet_cable As Button
    Friend WithEvents Button_ouvrir As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label1 As Label
End Class
