' Shows preview images from an image list that the user can page through, lets the user pick a DWG
' file and choose a block name from it, and closes with OK. Loading shows image 0, and the next
' and previous buttons move int_image within the list's bounds. The open button reads the chosen
' drawing into a temporary database and passes it to Dialog_Liste_bloc. It keeps that dialog's
' combo box text in str_Nom_bloc only when the dialog returns OK.
Imports TD_Mgd_23_10_16
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.GraphicsInterface
Imports Teigha.DatabaseServices
Imports Teigha.BoundaryRepresentation

Public Class Form_Export_Carnet_cable
    ''' <summary>
    ''' Index of the image on display; the navigation handlers check bounds first, so it stays
    ''' between 0 and the last image index.
    ''' </summary>
    Public int_image As Integer = 0
    ''' <summary>
    ''' Stays empty until a block is confirmed; cancelling a later pick keeps the earlier name.
    ''' </summary>
    Public str_Nom_bloc As String = ""
    Private Sub OK_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Form_Export_Carnet_cable_Load(sender As Object, e As EventArgs) Handles Me.Load
        PictureBox_carnet_cable.Image = ImageList_exporter.Images.Item(0)
    End Sub

    Private Sub Button_suivant_Click(sender As Object, e As EventArgs) Handles Button_suivant.Click
        ' With 3 images and int_image at 2, 2+1 > 2, so nothing changes.
        If int_image + 1 > (ImageList_exporter.Images.Count - 1) Then
        Else
            PictureBox_carnet_cable.Image = ImageList_exporter.Images.Item(int_image + 1)
            int_image = int_image + 1
        End If

    End Sub

    Private Sub Button_precedent_Click(sender As Object, e As EventArgs) Handles Button_precedent.Click
        ' At index 0 the step back is refused, so the first image stays shown.
        If int_image - 1 < 0 Then
        Else
            PictureBox_carnet_cable.Image = ImageList_exporter.Images.Item(int_image - 1)
            int_image = int_image - 1
        End If

    End Sub

    Private Sub Button_ouvrir_Click(sender As Object, e As EventArgs) Handles Button_ouvrir.Click
        If OpenFileDialog_DWG.ShowDialog = Windows.Forms.DialogResult.OK Then
            Using Form_Liste_bloc As Dialog_Liste_bloc = New Dialog_Liste_bloc
                Using db As New Database(False, False)
                    ' The database must stay open while the list dialog reads it, so that dialog
                    ' is shown inside this Using block.
                    db.ReadDwgFile(OpenFileDialog_DWG.FileName, FileOpenMode.OpenForReadAndAllShare, False, vbNullString)
                    Form_Liste_bloc.Load_DB(db)
                    If Form_Liste_bloc.ShowDialog = Windows.Forms.DialogResult.OK Then
                        str_Nom_bloc = Form_Liste_bloc.ComboBox1.Text
                    End If
                    db.Dispose()
                End Using
            End Using
        End If
    End Sub

    Private Sub Button_créer_carnet_cable_Click(sender As Object, e As EventArgs) Handles Button_créer_carnet_cable.Click
        ' Closes with OK even if no block was chosen, so str_Nom_bloc may still be empty.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Form_Export_Carnet_cable_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

    End Sub
End Class
