' Settings store (Class_Fichier_Ini) and a text rule of Class_Outils, through the program's own classes.
Public Class IniTests

    <Fact>
    Public Sub Saved_value_is_read_back_from_the_user_ini_seeded_from_the_shipped_default()
        Dim ini As New Class_Fichier_Ini
        ini.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM", "Électricité Dupont")
        Assert.Equal("Électricité Dupont", ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM"))
        ' A section that the file lacks is created on save.
        ini.Function_Save_Valeur_Fichier_INI_XML("NOUVELLE-SECTION", "CLE", "42")
        Assert.Equal("42", New Class_Fichier_Ini().Function_Read_Valeur_Fichier_INI_XML("NOUVELLE-SECTION", "CLE"))
        Assert.True(File.Exists(ini.Myclass_logiciel.Path_myplsbrasanix_ini))
    End Sub

    <Fact>
    Public Sub Text_is_cut_in_three_at_the_hashes()
        Using outils As New Class_Outils
            Assert.Equal("CABLE", outils.Couper_Texte_en_3_en_fonction_hastag("CABLE#3G2.5#LONG", 1))
            Assert.Equal("3G2.5", outils.Couper_Texte_en_3_en_fonction_hastag("CABLE # 3G2.5 # LONG", 2))
            Assert.Equal("LONG", outils.Couper_Texte_en_3_en_fonction_hastag("CABLE#3G2.5#LONG", 3))
            Assert.Equal("", outils.Couper_Texte_en_3_en_fonction_hastag("CABLE", 2))
        End Using
    End Sub

End Class
