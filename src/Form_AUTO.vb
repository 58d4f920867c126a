' Declares part of a designer-generated Windows Forms class: toolbar and menu controls, plus three
' copy lists, each paired with an Integer counter.
Imports System.ComponentModel
Imports System.Diagnostics.Eventing.Reader
Imports System.Runtime.CompilerServices
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form_AUTO
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents Outils As ToolStripMenuItem
    Friend WithEvents MajGENERALToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Declared without an As clause, so it is typed Object and can hold any value; its counter is
    ''' the next field.
    ''' </summary>
    Dim liste_copier_depart
    Dim nbre_de_copie_depart As Integer
    Dim liste_copier_JDB
    Dim nbre_de_copie_JDB As Integer

    'autre variables


    Dim liste_copier_BAES
    Dim nbre_de_copie_BAES As Integer

End Class
