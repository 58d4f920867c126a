''' <summary>
''' Lets the user switch the electrical schematic model between unifilaire and multifilaire. On
''' load, the UNIFILAIRE value under PARAMETRES-DIVERS in the INI XML file decides which radio
''' button is checked. On OK, the matching saved DWG is copied over the model DWG path, and the
''' choice is written back to that same key, so the next load shows the last choice made.
''' </summary>
Public Class Dialog_Configurer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If RadioButton_multifilaire.Checked = True Then

            Dim Prev_Ano As New Class_Logiciel_DRANERO_Brasanix

            Try

                ' The True argument overwrites the existing model DWG; if the copy throws, the INI
                ' save below is skipped and the key keeps its old value.
                My.Computer.FileSystem.CopyFile(Prev_Ano.Path_Schema_Elec_SAVE_DRANERO_DWG, Prev_Ano.Path_Schema_Elec_Modele_Dwg, True)

                'REFAIRE LE FICHIER INI XML dans Base_Modele

                Dim ClassLecture_INI_ANO As New Class_Fichier_Ini

                ' Stores the text of RadioButton_Unifilaire.Checked, which is False in this
                ' branch, so the next load selects multifilaire.
                ClassLecture_INI_ANO.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE", CStr(Me.RadioButton_Unifilaire.Checked))

            Catch ex As Exception

                ' The error is only reported; the dialog still closes with OK below.
                MsgBox(My.Resources.Erreur_restauration_Merci_de_f, MsgBoxStyle.Information, "DRANERO-BrasaNix")

            End Try

        End If

        If RadioButton_Unifilaire.Checked = True Then

            Dim Prev_Ano_uni As New Class_Logiciel_DRANERO_Brasanix

            Try

                ' Same steps as the multifilaire branch, but copying the UNIFILAIRE backup and
                ' saving True.
                My.Computer.FileSystem.CopyFile(Prev_Ano_uni.Path_Schema_Elec_SAVE_DRANERO_DWG_UNIFILAIRE, Prev_Ano_uni.Path_Schema_Elec_Modele_Dwg, True)

                'REFAIRE LE FICHIER INI XML dans Base_Modele

                Dim ClassLecture_INI_ANO_uni As New Class_Fichier_Ini

                ClassLecture_INI_ANO_uni.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE", CStr(Me.RadioButton_Unifilaire.Checked))

            Catch ex As Exception

                MsgBox(My.Resources.Erreur_restauration_Merci_de_f, MsgBoxStyle.Information, "DRANERO-BrasaNix")

            End Try

        End If

        ' Reached whether or not a copy failed, so the OK result does not mean the model file
        ' changed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub

    Private Sub Dialog_Configurer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Dim ClassLecture_INI As New Class_Fichier_Ini

            Dim Unifilaire_uni As Boolean = True

            ' CBool parses the True/False text that CStr wrote; a missing or unparsable value
            ' throws, and the empty Catch leaves the radio buttons as they were.
            Unifilaire_uni = CBool(ClassLecture_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE"))

            If Unifilaire_uni = True Then

                Me.RadioButton_multifilaire.Checked = False
                Me.RadioButton_Unifilaire.Checked = True

            Else

                Me.RadioButton_multifilaire.Checked = True
                Me.RadioButton_Unifilaire.Checked = False

            End If

        Catch

        End Try

    End Sub

    Private Sub Button_Open_Click(sender As Object, e As EventArgs)

        Dim CLASS_DRANERO_BrasaNix As New Class_Logiciel_DRANERO_Brasanix

        Process.Start(CLASS_DRANERO_BrasaNix.Path_Schema_Elec_Modele_Dwg)

    End Sub

    Private Sub RadioButton_multifilaire_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_multifilaire.CheckedChanged

    End Sub
End Class
