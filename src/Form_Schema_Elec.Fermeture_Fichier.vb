Option Compare Text

Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the open drawing and leaves the program running on a new empty drawing, as
    ''' Open_fichier_AUTOCAD does after handing the file to the CAD program. There is no save prompt
    ''' here: the callers save or ask first. The old device and database are released before the
    ''' empty drawing is opened, then the form is reset, which also clears bool_open_dwg.
    ''' </summary>
    Public Sub Femerture_fichier_dwg_mais_pas_du_logiciel()

        Dim CLass_brasanix As New Class_Logiciel_DRANERO_Brasanix

        ' From here on FileName points at the empty template, no longer at the closed drawing.
        OpenFileDialog_DWG.FileName = CLass_brasanix.Path_fichier_vide_dwg()

        Using DRANERO_TEIGHA As New Class_DRANERO_Teigha

            DRANERO_TEIGHA.Creation_Bac_DRANERO_File_DWG(OpenFileDialog_DWG.FileName)

        End Using

        GC.Collect()
        GC.WaitForPendingFinalizers()

        ' The device draws the old database, so it goes first; Open_DWG makes a new one.
        If Not hDevice Is Nothing Then
            hDevice.Dispose()
        End If

        If Not db = Nothing Then
            Try
                ' Dispose de l'instance si elle existe
                db.Dispose()

                ' forcer le garbage collector pour supprimer l'instance
                GC.Collect()
            Catch ex As Teigha.Runtime.Exception
            End Try
        End If

        Using DRANERO_TEIGHA As New Class_DRANERO_Teigha

            DRANERO_TEIGHA.Open_DWG(db, hDevice, lm, ToolStripComboBox_Liste_presentation, panel1, OpenFileDialog_DWG.FileName, ToolStripComboBox_Liste_presentation, True, False)

        End Using

        Reset_appli()
        ' The closed drawing's changes are either saved or dropped by now, and the empty drawing
        ' has none, so no save prompt is owed on exit.
        Bool_modification_du_dwg = False
        Me.Text = My.Resources.DRANERO_BrasaNix_Schéma_Electrique

    End Sub

    ''' <summary>
    ''' Checks the departures against the user's calculation database: the empty Excel template is
    ''' copied to the chosen file, then Schema_excel_verificat_note_de_calcul_suivant_départ asks
    ''' for the Access database(s) and writes the drawing values, the database values and OK or
    ''' ERREUR for each departure. Same sequence as Note_de_calcul_Model_DRANERO.
    ''' </summary>
    Private Sub Note_de_calcul_VERIFICATION_avec_votre_model()
        Active_Progress_bar()
        If SaveFileDialog_Excel_XLSX.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim VerifFichier As New Class_Outils
            If VerifFichier.FileInUse(SaveFileDialog_Excel_XLSX.FileName) = False Then
                Try
                    Dim Class_logiciel_DRANEROBrasanix As Class_Logiciel_DRANERO_Brasanix = New Class_Logiciel_DRANERO_Brasanix
                    My.Computer.FileSystem.CopyFile(Class_logiciel_DRANEROBrasanix.Path_EXCEL_FICHIER_VIDE,
                                                    SaveFileDialog_Excel_XLSX.FileName, True)
                    Using Class_EXCEL As Class_DRANERO_Excel = New Class_DRANERO_Excel
                        Class_EXCEL.Schema_excel_verificat_note_de_calcul_suivant_départ(DataGridView_Départs, SaveFileDialog_Excel_XLSX.FileName, OpenFileDialog_DWG.SafeFileName, db)
                    End Using

                    If MsgBox("Souhaitez vous ouvrir le fichier EXCEL", MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then
                        Process.Start(SaveFileDialog_Excel_XLSX.FileName)
                    End If

                Catch ex As Teigha.Runtime.Exception
                    MsgBox(My.Resources.Erreur_lors_de_la_création_du_ + vbNewLine + ex.Message, MsgBoxStyle.Information, "DRANERO-BrasaNix - Erreur")
                End Try
            Else
                MsgBox("Fichier en cours d'utilisation", MsgBoxStyle.Information, "DRANERO-BrasaNix")
            End If
        End If

        Arret_Progress_bar()
    End Sub

End Class
