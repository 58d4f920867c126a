Public Class Form_test

    Private Sub Form_test_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' InitializeComponent must run before the grids or button are touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Form_test_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed


    End Sub
End Class
