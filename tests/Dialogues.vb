Imports System.Reflection
Imports System.Threading

' Test helpers: every window test runs on one interface thread, and the program's modal windows
' (message boxes, InputBox, file dialogs, its own dialogs) are answered from a timer, in order,
' so that no test waits on a dialog.
Public Module Dialogues

    Private Fil As Thread
    Private Porteur As Form
    Private ReadOnly Reponses As New Queue(Of Action(Of Form))
    Private ReadOnly Traitees As New HashSet(Of Form)
    Private Minuteur As System.Windows.Forms.Timer

    ''' <summary>Texts of the message boxes seen, and the titles of windows that had no answer left.</summary>
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Sans_reponse As New List(Of String)

    ''' <summary>Runs the test body on the interface thread; its exception comes back to the test.</summary>
    Public Sub Executer(corps As Action)
        If Fil Is Nothing Then
            Dim pret As New ManualResetEvent(False)
            Fil = New Thread(Sub()
                                 Porteur = New Form With {.ShowInTaskbar = False, .WindowState = FormWindowState.Minimized}
                                 Dim h = Porteur.Handle
                                 pret.Set()
                                 Application.Run()
                             End Sub, 256 * 1024 * 1024)
            Fil.IsBackground = True
            Fil.SetApartmentState(ApartmentState.STA)
            Fil.Start()
            pret.WaitOne()
        End If
        Dim erreur As Exception = Nothing
        Porteur.Invoke(CType(Sub()
                                 Reponses.Clear() : Messages.Clear() : Sans_reponse.Clear()
                                 Try
                                     corps()
                                 Catch ex As Exception
                                     erreur = ex
                                 End Try
                                 Reponses.Clear()
                             End Sub, MethodInvoker))
        If erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erreur).Throw()
    End Sub

    ''' <summary>Queues the answers to the next modal windows, in the order they open.</summary>
    Public Sub Repondre(ParamArray actions As Action(Of Form)())
        For Each a In actions
            Reponses.Enqueue(a)
        Next
        If Minuteur Is Nothing Then
            Minuteur = New System.Windows.Forms.Timer With {.Interval = 40}
            AddHandler Minuteur.Tick, AddressOf Tic
        End If
        Minuteur.Start()
    End Sub

    Private Sub Tic(sender As Object, e As EventArgs)
        Dim modale = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not Traitees.Contains(f))
        If modale Is Nothing Then Exit Sub
        Traitees.Add(modale)
        Dim texte = Texte_du_message(modale)
        If texte IsNot Nothing Then Messages.Add(texte)
        Minuteur.Stop()
        Try
            If Reponses.Count = 0 Then
                ' Nothing was planned for this window: it is cancelled, and the test can see it.
                Sans_reponse.Add(If(texte, modale.Text))
                modale.DialogResult = DialogResult.Cancel
            Else
                Reponses.Dequeue()(modale)
            End If
        Finally
            Minuteur.Start()
        End Try
    End Sub

    Private Function Texte_du_message(f As Form) As String
        Dim champ = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(champ Is Nothing, Nothing, CStr(champ.GetValue(f)))
    End Function

    Public Iterator Function Tous(c As Control) As IEnumerable(Of Control)
        For Each enfant As Control In c.Controls
            Yield enfant
            For Each petit In Tous(enfant)
                Yield petit
            Next
        Next
    End Function

    ''' <summary>Clicks the button whose caption is texte ("OK", "Yes", "No", "Cancel", "Save", "Open"...).</summary>
    Public Function Bouton(texte As String) As Action(Of Form)
        Return Sub(f) Tous(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = texte).PerformClick()
    End Function

    ''' <summary>Types the text into the window's text box (InputBox), then clicks OK.</summary>
    Public Function Saisie(texte As String) As Action(Of Form)
        Return Sub(f)
                   Tous(f).OfType(Of TextBox)().First().Text = texte
                   Bouton("OK")(f)
               End Sub
    End Function

    ''' <summary>Chooses the file in an open or save dialog.</summary>
    Public Function Fichier(chemin As String) As Action(Of Form)
        Return Sub(f)
                   Tous(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = chemin
                   Tous(f).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>Fills one of the program's own dialogs, then closes it with OK.</summary>
    Public Function Remplir(Of T As Form)(action As Action(Of T)) As Action(Of Form)
        Return Sub(f)
                   action(DirectCast(f, T))
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>
    ''' Mono shows the same form again when a file dialog is opened a second time: the windows already answered and
    ''' hidden now are forgotten, so that the next answers reach them.
    ''' </summary>
    Public Sub Oublier_fenetres_fermees()
        Traitees.RemoveWhere(Function(f) Not f.Visible)
    End Sub

    ''' <summary>Drops the answers still queued (a step failed before its windows opened), so that the windows opened
    ''' next are not answered with them.</summary>
    Public Sub Oublier_reponses()
        Reponses.Clear()
    End Sub

End Module
