' The start and the licence gate (S1, S2) and what the program does behind the gate (S3).
Public Class StartTests

    <Fact>
    Public Sub S1_S2_start_asks_the_email_keeps_it_and_the_refused_login_ends_the_program()
        Executer(Sub()
                     Dim ini As New Class_Fichier_Ini
                     ini.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "ACCOUNT-EMAIL", "")
                     ' E-mail prompt, then the login's key error (no Windows account key under Mono), then its refusal.
                     Repondre(Saisie("client@exemple.fr"), Bouton("OK"), Bouton("OK"))
                     Dim f As New Form_Schema_Elec
                     f.Show()
                     Application.DoEvents()
                     Assert.True(f.IsDisposed)
                     Assert.Empty(Sans_reponse)
                     Assert.Equal("client@exemple.fr", ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "ACCOUNT-EMAIL"))
                     Assert.Contains(Messages, Function(m) m.StartsWith("Erreur KEY LOGICIEL"))
                     ' Next start: the e-mail is remembered, no prompt; the key error still refuses.
                     Repondre(Bouton("OK"), Bouton("OK"))
                     Dim g As New Form_Schema_Elec
                     g.Show()
                     Application.DoEvents()
                     Assert.True(g.IsDisposed)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub S3_behind_the_gate_the_missing_model_is_made_from_the_chosen_single_line_model()
        Executer(Sub()
                     ' As at the start, no drawing holds unsaved changes (earlier tests share the main window).
                     Modifie(Fenetre, False)
                     Dim logiciel As New Class_Logiciel_DRANERO_Brasanix
                     If File.Exists(logiciel.Path_Schema_Elec_Modele_Dwg) Then File.Delete(logiciel.Path_Schema_Elec_Modele_Dwg)
                     Repondre(Sub(d)
                                  DirectCast(d, Dialog_Configurer).RadioButton_Unifilaire.Checked = True
                                  Bouton("OK")(d)
                              End Sub)
                     Fenetre.Unifilaire_ou_multifilaire()
                     Assert.Empty(Sans_reponse)
                     Assert.Equal(File.ReadAllText(Path.Combine(Ressources, "Save DRANERO", "Unifilaire.dwg")), File.ReadAllText(logiciel.Path_Schema_Elec_Modele_Dwg))
                     Assert.Equal("True", New Class_Fichier_Ini().Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE"))
                     ' The manual mode then opens the user's model as the schematic.
                     Dim ok As Boolean
                     Fenetre.Lancement_application(ok, logiciel.Path_Schema_Elec_Modele_Dwg, logiciel.Path_Schema_Elec_Modele_Dwg)
                     Assert.True(ok)
                     Assert.Contains(Fenetre.ToolStripComboBox_Liste_presentation.Items.Cast(Of Object)(), Function(o) CStr(o) = "Folio 1")
                 End Sub)
    End Sub

End Class
