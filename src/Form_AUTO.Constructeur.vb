' Holds three Class_Undo_Redo objects, each paired with an integer starting at zero, and a
' Form_Carnet_cables created with this form. The constructor builds the designer controls, and
' Dispose frees designer components before the base form.
Partial Public Class Form_AUTO
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form

    Dim bool_up_or_down As Boolean = False

    Dim Undo_Datagridview_depart As New Class_Undo_Redo
    Dim int_Tag_row_depart As Integer = 0

    Dim Undo_Datagridview_PROTECTION As New Class_Undo_Redo
    Dim int_Tag_row_PROTECTION As Integer = 0

    Dim Undo_Datagridview_BAES As New Class_Undo_Redo
    Dim int_Tag_row_BAES As Integer = 0

    Dim My_form_cable As New Form_Carnet_cables

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed if freeing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
