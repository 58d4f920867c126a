' The drawing kept by the Teigha stand-in, through the program's own classes: a change made in the
' feeder grid and saved reads back with the same blocks, attributes, layouts and handles.
Public Class MainWindowTests

    <Fact>
    Public Sub Saved_drawing_reads_back_with_the_same_handles_attributes_and_layouts()
        Executer(Sub()
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     Dim grille = f.DataGridView_Départs
                     Dim Poignees = Function() Enumerable.Range(0, grille.Rows.Count).Select(Function(i) CStr(grille("HANDLE_DEPART", i).Value)).Where(Function(h) h <> "").ToList()
                     Dim avant = Poignees()
                     Dim presentations = f.ToolStripComboBox_Liste_presentation.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToList()
                     Dim ligne = Enumerable.Range(0, grille.Rows.Count).First(Function(i) CStr(grille("HANDLE_DEPART", i).Value) <> "" AndAlso grille("NOM_DEPART", i).Style.BackColor <> Drawing.Color.Gray)
                     Dim poignee = CStr(grille("HANDLE_DEPART", ligne).Value)
                     grille("NOM_DEPART", ligne).Value = "D-REL"
                     f.Save()
                     Dim ok As Boolean
                     f.Lancement_application(ok, chemin, chemin)
                     Assert.True(ok)
                     Assert.Equal(avant, Poignees())
                     Assert.Equal(presentations, f.ToolStripComboBox_Liste_presentation.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToList())
                     Dim relue = Enumerable.Range(0, grille.Rows.Count).First(Function(i) CStr(grille("HANDLE_DEPART", i).Value) = poignee)
                     Assert.Equal("D-REL", CStr(grille("NOM_DEPART", relue).Value))
                 End Sub)
    End Sub

End Class
