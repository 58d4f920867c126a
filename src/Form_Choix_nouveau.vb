''' <summary>
''' A choice dialog where each handled button or picture sets one public flag and closes the form,
''' so the caller reads the flags after it closes. Clicks on the Manuel and Auto controls write
''' Bool_Auto, and the Excel controls set Bool_Excel.
''' </summary>
Public Class Form_Choix_nouveau
    ''' <summary>
    ''' Starts False, so closing the form without a click reads the same as choosing manual.
    ''' </summary>
    Public Bool_Auto As Boolean = False
    Public Bool_IMPRESSION As Boolean = False
    Public Bool_Excel As Boolean = False
    Private Sub Button_manuel_Click(sender As Object, e As EventArgs) Handles Button_manuel.Click
        Bool_Auto = False
        Me.Close()
    End Sub

    Private Sub Button_conception_auto_Click(sender As Object, e As EventArgs) Handles Button_conception_auto.Click
        Bool_Auto = True
        Me.Close()

    End Sub


    Private Sub PictureBox_Manuel_Click(sender As Object, e As EventArgs) Handles PictureBox_Manuel.Click
        Bool_Auto = False
        Me.Close()
    End Sub

    Private Sub PictureBox_Auto_Click(sender As Object, e As EventArgs) Handles PictureBox_Auto.Click
        Bool_Auto = True
        Me.Close()

    End Sub

    Private Sub Button_IMP_Click(sender As Object, e As EventArgs)
        Bool_IMPRESSION = True
        Me.Close()
    End Sub


    Private Sub PictureBox_IMP_Click(sender As Object, e As EventArgs)
        Bool_IMPRESSION = True
        Me.Close()
    End Sub


    ''' <summary>
    ''' PictureBox_excel and Button1 share this handler, and it leaves Bool_Auto untouched.
    ''' </summary>
    Private Sub PictureBox_excel_Click(sender As Object, e As EventArgs) Handles PictureBox_excel.Click, Button1.Click
        Bool_Excel = True
        Me.Close()
    End Sub


End Class
