Option Compare Text
Imports Teigha.Geometry
Imports Teigha.GraphicsSystem

''' <summary>
''' Pan and wheel zoom of the drawing preview drawn by Teigha in a panel. The forms create one
''' instance per mouse event inside Using; the pan state (start point and pan flag) stays in the
''' forms' fields and is passed ByRef on every call. Every method does nothing while no device is
''' attached to the panel (hDevice is Nothing).
''' </summary>
Public Class Class_DRANERO_Navigation_Plan
    Implements IDisposable

    ''' <summary>
    ''' Zoom factor of one wheel notch: 1.1 enlarges the drawing, 1 / 1.1 reduces it.
    ''' </summary>
    Private Const Double_facteur_zoom As Double = 1.1

    ''' <summary>
    ''' The left or the middle button starts a pan from the point pressed, in panel pixels.
    ''' </summary>
    Public Sub panel1_MouseDown(ByVal hDevice As LayoutHelperDevice, ByRef startSelPoint As Point2d, ByRef bDolly As Boolean, ByVal e As MouseEventArgs)
        If hDevice Is Nothing Then Exit Sub

        If e.Button = MouseButtons.Left OrElse e.Button = MouseButtons.Middle Then
            bDolly = True
            startSelPoint = New Point2d(e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' While a pan is running, moves the view by the mouse displacement since the last call. The
    ''' pixels are turned into drawing units with the view's field size over the panel size. The
    ''' camera moves against the mouse, so the drawing follows the cursor; screen Y grows downwards
    ''' while the view's Y grows upwards, hence the opposite signs.
    ''' </summary>
    Public Sub panel1_MouseMove(ByVal hDevice As LayoutHelperDevice, ByVal panel1 As Panel, ByRef startSelPoint As Point2d, ByRef bDolly As Boolean, ByVal e As MouseEventArgs)
        If bDolly = False Then Exit Sub

        If hDevice Is Nothing Then
            bDolly = False
            Exit Sub
        End If

        If panel1.ClientSize.Width <= 0 OrElse panel1.ClientSize.Height <= 0 Then Exit Sub

        Dim Double_delta_X As Double = e.X - startSelPoint.X
        Dim Double_delta_Y As Double = e.Y - startSelPoint.Y
        If Double_delta_X = 0 AndAlso Double_delta_Y = 0 Then Exit Sub

        Using active_view As Teigha.GraphicsSystem.View = hDevice.ActiveView
            Dim Double_unite_par_pixel_X As Double = active_view.FieldWidth / panel1.ClientSize.Width
            Dim Double_unite_par_pixel_Y As Double = active_view.FieldHeight / panel1.ClientSize.Height
            active_view.Dolly(-Double_delta_X * Double_unite_par_pixel_X, Double_delta_Y * Double_unite_par_pixel_Y, 0)
        End Using

        startSelPoint = New Point2d(e.X, e.Y)
        Mise_a_jour_affichage(hDevice)
    End Sub

    ''' <summary>
    ''' Releasing the button ends the pan. The last argument is not used; the callers pass Nothing.
    ''' </summary>
    Public Sub panel1_MouseUp(ByVal hDevice As LayoutHelperDevice, ByRef bDolly As Boolean, ByVal e As MouseEventArgs, ByVal Objet_selection As Object)
        bDolly = False
    End Sub

    ''' <summary>
    ''' A click on the preview takes the keyboard focus away from the form's other controls (a
    ''' grid being edited, for example), so that the form itself receives the wheel and zooms.
    ''' </summary>
    Public Sub panel1_Click(ByVal frm As Object, ByVal panel1 As Panel, ByVal e As EventArgs)
        Dim Form_parent As Form = TryCast(frm, Form)
        If Form_parent Is Nothing Then Exit Sub

        Form_parent.ActiveControl = Nothing
        Form_parent.Focus()
    End Sub

    ''' <summary>
    ''' Zooms the view about its centre, one factor per wheel event: forward enlarges, backward
    ''' reduces. The wheel acts only when the cursor is over the preview panel, so that scrolling
    ''' elsewhere on the form does not zoom.
    ''' </summary>
    Public Sub Form_MouseWheel(ByVal frm As Object, ByVal hDevice As LayoutHelperDevice, ByVal panel1 As Panel, ByVal e As MouseEventArgs)
        If hDevice Is Nothing Then Exit Sub
        If e.Delta = 0 Then Exit Sub

        Dim Point_curseur As System.Drawing.Point = panel1.PointToClient(System.Windows.Forms.Control.MousePosition)
        If panel1.ClientRectangle.Contains(Point_curseur) = False Then Exit Sub

        Using active_view As Teigha.GraphicsSystem.View = hDevice.ActiveView
            If e.Delta > 0 Then
                active_view.Zoom(Double_facteur_zoom)
            Else
                active_view.Zoom(1 / Double_facteur_zoom)
            End If
        End Using

        Mise_a_jour_affichage(hDevice)
    End Sub

    ''' <summary>
    ''' Redraws unless the main window has switched drawing off (Bool_ne_plus_afficher_image), the
    ''' same gate as Open_DWG and the forms' Paint handlers.
    ''' </summary>
    Private Sub Mise_a_jour_affichage(ByVal hDevice As LayoutHelperDevice)
        If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
            hDevice.Update()
        End If
    End Sub

    Private disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The helper holds nothing of its own; the device and the panel belong to the form.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposed Then Return
        disposed = True
    End Sub

End Class
