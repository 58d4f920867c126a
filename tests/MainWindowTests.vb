Imports Teigha.DatabaseServices

' Jobs of the main window (Form_Schema_Elec), run through its own joined events.
Public Class MainWindowTests

    <Fact>
    Public Sub M2_opening_the_model_lists_its_folios_and_feeders()
        Executer(Sub()
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     Assert.Equal(chemin, f.OpenFileDialog_DWG.FileName)
                     Assert.True(f.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count >= 1)
                     Assert.True(f.DataGridView_Départs.Rows.Count > 0)
                 End Sub)
    End Sub

End Class
