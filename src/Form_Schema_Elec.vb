Imports System.Data.OleDb
Imports System.Threading
Imports System.Globalization.CultureInfo
Imports System.Drawing.Drawing2D

Imports Teigha.Core
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Teigha.GraphicsInterface

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HANDLE_ACCESSOIRE_PROTECTION As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_APRES_PROT As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_RACCORDEMENT As DataGridViewTextBoxColumn
    Friend WithEvents HANDLE_AMONT_RAC As DataGridViewTextBoxColumn
    Friend WithEvents NOM_DEPART As DataGridViewTextBoxColumn
    Friend WithEvents DESCRIPTION As DataGridViewTextBoxColumn
    ''' <summary>
    ''' A combo box column raises the grid's DataError event when a cell holds a value missing from
    ''' its Items, for example a value loaded from a file or pasted. Items must be filled before
    ''' such values are set. The same rule holds for every DataGridViewComboBoxColumn below.
    ''' </summary>
    Friend WithEvents TYPE_CABLE As DataGridViewComboBoxColumn
    Friend WithEvents CABLE As DataGridViewTextBoxColumn
    Friend WithEvents PUISSANCE As DataGridViewTextBoxColumn
    Friend WithEvents LONGUEUR As DataGridViewTextBoxColumn
    Friend WithEvents COMMENTAIRE As DataGridViewTextBoxColumn
    Friend WithEvents TYPE_PROTECTION As DataGridViewComboBoxColumn
    Friend WithEvents PROTECTION As DataGridViewComboBoxColumn
    Friend WithEvents REPERE As DataGridViewTextBoxColumn
    Friend WithEvents INTENSITE As DataGridViewTextBoxColumn
    Friend WithEvents DIFFERENTIEL As DataGridViewTextBoxColumn
    ''' <summary>
    ''' VB names ignore case, so inside this class an unqualified Type used in an expression binds
    ''' to this column, not to System.Type. Write System.Type when the framework type is meant.
    ''' </summary>
    Friend WithEvents TYPE As DataGridViewTextBoxColumn
    Friend WithEvents TYPE_2 As DataGridViewTextBoxColumn
    Friend WithEvents TYPE_3 As DataGridViewTextBoxColumn
    Friend WithEvents AMONT_RAC As DataGridViewComboBoxColumn
    Friend WithEvents APRES_PROT As DataGridViewComboBoxColumn
    Friend WithEvents REPERE_APRES_PROT As DataGridViewTextBoxColumn
    Friend WithEvents ACCESSOIRE_PROTECTION As DataGridViewComboBoxColumn
    Friend WithEvents REPERE_ACCESSOIRE_PROTECTION As DataGridViewTextBoxColumn
    Friend WithEvents RACCORDEMENT As DataGridViewComboBoxColumn
    Friend WithEvents REPERE_RACCORDEMENT As DataGridViewTextBoxColumn
    Friend WithEvents Column_Nom_bornier As DataGridViewTextBoxColumn
    Friend WithEvents ToolStripButton_Exporter_Excel_schema As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents ToolStripButton_imoorter_excel As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel7 As Panel
    Friend WithEvents RadioButton_ne_pas_reperer_plus_moins_baes As RadioButton
    Friend WithEvents RadioButton_reperer_plus_moins_baes As RadioButton


#Region "Déclarations Variables"

    'Systeme de gestion des fichiers DWG
    Dim services As Teigha.Runtime.Services

    ''' <summary>
    ''' Public so other forms can read and set these values. Bool_mise_a_jour_dwg starts True (the
    ''' preview is redrawn; the automatic designs turn it off while they work, then on again); the
    ''' other Booleans start False and the Double starts at 0 until something assigns them.
    ''' </summary>
    Public Bool_afficher_message As Boolean
    Public Bool_mise_a_jour_dwg As Boolean = True
    Public Bool_ne_plus_afficher_image As Boolean
    Public Double_debut_schema As Double

    Dim hDevice As Teigha.GraphicsSystem.LayoutHelperDevice      'Contexte de base graphique
    ''' <summary>
    ''' Nothing until assigned, like lm and hDevice. It is Public, so code in other forms that
    ''' reaches it must test for Nothing first.
    ''' </summary>
    Public db As Teigha.DatabaseServices.Database      'Contient tous les objets dans chaque fichier. En DWG : contient un 'block' avec le nom du fichier pour designer le modele et un 'layout' par presentation
    Dim lm As Teigha.DatabaseServices.LayoutManager 'LayoutManager nous permet d'acceder a une disposition facilement. Peux aussi tout retrouver manuellement (ajouter des accesseur au besoin)

    Public Undo_Datagridview_SCHEMA As New Class_Undo_Redo
    ''' <summary>
    ''' Defaults to 0, the index of the first row, so a value of 0 does not mean "unset".
    ''' </summary>
    Private int_Tag_row_SCHEMA As Integer

    Public Str_Version_Logiciel As String

    Private startSelPoint As Point2d
    Private bDolly As Boolean

    Dim Bool_modification_du_dwg As Boolean 'la variable pour savoir si le dwf est modifier ou pas

    ''' <summary>
    ''' These forms are created with the main window. Closing a form shown with Show disposes it
    ''' while the field still points at it, so check IsDisposed before reusing one.
    ''' </summary>
    Public My_Form_Conception_AUTO As New Form_AUTO
    Public My_Form_Carnet_cable As New Form_Carnet_cables

    ''' <summary>
    ''' Typed As Object, so any value can be stored and its shape is checked only at run time.
    ''' Indexing or member access on it is late-bound.
    ''' </summary>
    Dim liste_copier_Indice As Object
    Dim nbre_de_copie_Indice As Integer

    ''' <summary>
    ''' Object-typed as well, so a mismatch between what is stored and how it is read back shows up
    ''' only when it is used.
    ''' </summary>
    Dim liste_copier As Object
    Dim colonne_copier As Object
    Dim nbre_de_copie As Integer
    Dim Bool_arret_affichage As Boolean

    Public bool_open_dwg As Boolean     'sert a savoir si la boite de dialogue s'ouvre via open ou new dwg

    ''' <summary>
    ''' Starts at 0, which is also the index of the first grid row, so this value alone cannot tell
    ''' "nothing copied" apart from "row 0 copied". Another field has to carry that distinction.
    ''' </summary>
    Dim int_row_ligne_copier As Integer         'sert à copier une ligne

    Public bool_modif_Datagridview As Boolean

    Dim Bool_New_fichier_dwg As Boolean     'sert à savoir si c'est un nouveau dwg ou si créé par nous meme

    Dim bool_Import_plan_implantations As Boolean

    Dim bool_effacer_ligne As Boolean
    Dim My_Form_Import_depuis_plan As New Form_Import_Depuis_Plan_Dimplantations
    Public My_Form_Parametre As New Form_Parametre_Schema
    Public My_Form_JALRINIA As New Dialog_Interface_jalrinia_concet

#End Region

    ''' <summary>
    ''' Nothing until a value is assigned. VB's = operator treats Nothing as equal to "", but
    ''' calling a String method on it throws, so use String.IsNullOrEmpty before such calls.
    ''' </summary>
    Dim Str_HANDLE_JDB_Copier As String
    Public bool_KEY_USB As Boolean
    Public bool_schema_depuis_excel As Boolean
    Public Str_adresse_logo As String
End Class
