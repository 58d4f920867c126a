' Runs a licence sign-in dialog: on load it restores the account email from the settings file
' (prompting for one if absent) and derives a machine key from the current Windows user's security
' identifier. Both sign-in buttons pass that key and email to Function_verification_PAYANTE, which
' queries a web endpoint for an expiry date and shows the outcome to the user. The email text box
' writes itself back to the settings file on every change, so Load, the prompt and the user all
' persist the value through the same handler. Under Option Compare Text, every = string comparison
' here ignores case.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Security.Principal

Public Class Form_Connexion

    ''' <summary>
    ''' Procedure lancée à l'ouverture de la boite de dialogue 
    ''' </summary>
    Private Sub Dialog_Connexion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The same SOCIETE/ACCOUNT-EMAIL entry is read here and written by the save calls below
        ' and by TextBox_Email_TextChanged.
        Dim Classe_fichier_INI As New Class_Fichier_Ini

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Lecture de l'adresse email dans le fichier INI 
        ' cas ou une adresse email n'existe pas 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        TextBox_Email.Text = Classe_fichier_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "ACCOUNT-EMAIL")

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Verification si l'adresse n'est pas celle d'origine
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Not TextBox_Email.Text = "" Then
            ' The built-in contact address is cleared unless a specific marker file exists, so the
            ' prompt below runs and asks for the user's own address.
            If TextBox_Email.Text.ToUpper = "CONTACT@EDITEUR.EXAMPLE" Then
                If Not File.Exists("E:\INFO-DRANERO-ORDI.KEY") Then
                    TextBox_Email.Text = ""
                End If
            End If
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Email non valide ou introuvable 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If TextBox_Email.Text = "" Then

            Dim TextBox_Email_affiche As String
            ' InputBox returns an empty string both when the user cancels and when the field is
            ' left blank, so both cases take the error branch.
            TextBox_Email_affiche = InputBox("Merci de compléter votre adresse mail", "DRANERO BrasaNix")

            '
            ' Verification si vide
            '
            If TextBox_Email_affiche = "" Then
                ' Style 64 shows the information icon.
                MsgBox("Erreur KEY LOGICIEL, contacter DRANERO brasanix : CONTACT@EDITEUR.EXAMPLE", 0 + 0 + 0 + 64, "DRANERO-BrasaNix")
                Me.Close()
            Else
                TextBox_Email.Text = TextBox_Email_affiche
                ' Assigning the text on the previous line already fires TextChanged, which saves
                ' the same value once before this call.
                Classe_fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "ACCOUNT-EMAIL", TextBox_Email.Text)
            End If

        End If

        '
        '   Recupere la cle windows 
        '
        Try
            ' The SID string has its dashes removed to form the key, e.g. S-1-5-21-1-2-3-1001
            ' becomes S15211231001.
            TextBox_Key.Text = WindowsIdentity.GetCurrent().User.Value.Replace(" ", "").Replace("-", "")
        Catch ex As Exception
            ' Style 16 shows the critical-error icon.
            MsgBox("Erreur KEY LOGICIEL, contacter DRANERO brasanix : CONTACT@EDITEUR.EXAMPLE", 0 + 0 + 16 + 0)
            Me.Close()
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' KEY introuvable 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If TextBox_Key.Text = "" Then
            Me.Close()
            MsgBox("Erreur aucun numéro de licence - merci de contacter DRANERO BRASANIX par mail : contact@editeur.example", 0 + 0 + 0 + 64, "DRANERO-BrasaNix")
        End If

    End Sub

    ''' <summary>
    ''' Fonction pour vérifier licence PAYANTE
    ''' </summary>
    Function Function_verification_PAYANTE(Str_Key As String, Str_Mail As String) As Boolean

        ' Validation de base
        If String.IsNullOrEmpty(Str_Key) Then
            ' Both parameters are checked before any network call, so an empty key or email never
            ' reaches the server.
            MsgBox("Numéro de clé introuvable. Merci de prendre contact avec l'équipe de DRANERO-BrasaNix", vbOKOnly)
            Return False
        End If

        If String.IsNullOrEmpty(Str_Mail) Then
            MsgBox("Mail non défini.", vbOKOnly)
            Return False
        End If

        ' Configuration
        Dim Str_Type As String = "SCHEMA"
        Dim Str_Token As String = "<TOKEN_LICENCE>"

        Dim Bool_licence_payante = False

        ' Connexion au serveur

        Using client As New WebClient()
            ' The header is set once on this client and is sent with the single request below.
            client.Headers.Add("User-Agent", "DRANERO-BrasaNix-Agent")

            Try

                ' Each value is percent-escaped so characters such as @ or + in the email cannot
                ' break the query string; Str_Type only selects the script name in the path.
                Dim url As String = $"https://www.editeur.example/Applications/LICENCE-V2/Question-{Str_Type}-V001.php?cle={Uri.EscapeDataString(Str_Key)}&mail={Uri.EscapeDataString(Str_Mail)}&token={Uri.EscapeDataString(Str_Token)}"

                Dim response As String = client.DownloadString(url)
                ' The reply is expected to be day/month/year, e.g. "31/12/2030" plus a line break,
                ' which becomes "31/12/2030" and splits into three parts.
                Dim rawData As String = response.Replace(vbCr, "").Replace(vbLf, "").Trim()
                Dim parts = rawData.Split("/"c)

                If parts.Length <> 3 Then
                    MsgBox("Licence introuvable. Merci de prendre contact avec l'équipe de DRANERO-BrasaNix", MsgBoxStyle.Information)
                    Bool_licence_payante = False
                    GoTo FIN
                End If

                Dim jour, mois, annee As Integer
                ' The range checks reject values like 0 or 13 but let through impossible days such
                ' as 31 in a 30-day month; those fail in the Date constructor below instead.
                If Not Integer.TryParse(parts(0), jour) OrElse jour < 1 OrElse jour > 31 OrElse
               Not Integer.TryParse(parts(1), mois) OrElse mois < 1 OrElse mois > 12 OrElse
               Not Integer.TryParse(parts(2), annee) OrElse annee < 1900 OrElse annee > 2100 Then
                    MsgBox("Licence introuvable. Merci de prendre contact avec l'équipe de DRANERO-BrasaNix", MsgBoxStyle.Information)
                    Bool_licence_payante = False
                    GoTo FIN
                End If

                Dim dateFinLicence As Date
                Try
                    ' The Date constructor throws on an impossible day, e.g. day 30 of month 2,
                    ' and the Catch treats that like a malformed reply.
                    dateFinLicence = New Date(annee, mois, jour)
                Catch
                    MsgBox("Licence introuvable. Merci de prendre contact avec l'équipe de DRANERO-BrasaNix", MsgBoxStyle.Information)
                    Bool_licence_payante = False
                    GoTo FIN
                End Try

                ' Expiry is compared year, then month, then day, so a licence ending today is
                ' still accepted.
                If annee < Date.Today.Year OrElse
                    (annee = Date.Today.Year AndAlso mois < Date.Today.Month) OrElse
                    (annee = Date.Today.Year AndAlso mois = Date.Today.Month AndAlso jour < Date.Today.Day) Then
                    MsgBox("Votre licence est terminée, merci de prendre contact avec l'équipe de DRANERO-BrasaNix" + vbCrLf + vbCrLf + "www.boutique.example")
                    Bool_licence_payante = False
                    GoTo FIN
                End If

                ' Both dates fall at midnight, so Days is a whole count; a licence ending today
                ' reports 0 remaining days.
                Dim joursRestants As Integer = (dateFinLicence - Date.Today).Days
                ' The raw server text is shown as the end date, not a reformatted Date.
                MsgBox("Votre licence est disponible jusqu'au : " & rawData & vbCrLf & vbCrLf &
                   "Il vous reste " & joursRestants & " jour(s) d'utilisation.",
                   MsgBoxStyle.Information,
                   "DRANERO-BrasaNix")

                ' Only this path returns True; every failure jumps to FIN with False.
                Return True ' Licence valide => continuer

            Catch ex As Exception

                ' HTTP errors are distinguished only by the exception message containing the
                ' status code; any other failure, including a timeout, gets the connection
                ' message.
                If ex.Message.Contains("404") Then
                    MsgBox("Licence introuvable. Merci de prendre contact avec l'équipe de DRANERO-BrasaNix", MsgBoxStyle.Exclamation, "DRANERO-BrasaNix")
                Else
                    MsgBox("Impossible de se connecter. Merci de vérifier votre pare-feu ou votre connexion internet.", MsgBoxStyle.Exclamation, "DRANERO-BrasaNix")
                End If

                Bool_licence_payante = False
                GoTo FIN

            End Try

        End Using


' All failure branches inside the Using block arrive here after the WebClient has been disposed.
FIN:
        Return Bool_licence_payante
    End Function

    ''' <summary>
    ''' Connexion à la version DEMO  
    ''' </summary>
    Private Sub Button_DEMO_Click(sender As Object, e As EventArgs) Handles Button_DEMO.Click

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Email non valide ou introuvable 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If TextBox_Email.Text = "" Then
            ' Exit Sub leaves the dialog open so the user can fill in the email.
            MsgBox("Merci de compléter votre adresse mail", 0 + 0 + 0 + 64, "DRANERO-BrasaNix")
            Exit Sub
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Verification licence PAYANTE
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Function_verification_PAYANTE(TextBox_Key.Text, TextBox_Email.Text) Then
            ' The form is closed in both outcomes, but only a successful check sets OK; otherwise
            ' the caller sees a result other than OK.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Connexion à la version payante  
    ''' </summary>
    Private Sub Button_Connexion_PAYANTE_Click(sender As Object, e As EventArgs)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Email non valide ou introuvable 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If TextBox_Email.Text = "" Then
            MsgBox("Merci de compléter votre adresse mail", 0 + 0 + 0 + 64, "DRANERO-BrasaNix")
            Exit Sub
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Verification licence PAYANTE
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Function_verification_PAYANTE(TextBox_Key.Text, TextBox_Email.Text) Then
            ' Same flow as the demo button: only a successful check sets DialogResult to OK before
            ' closing.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Mise a jour de l'email dans le fichier INI 
    ''' </summary>
    Private Sub TextBox_Email_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Email.TextChanged
        ' Saves on every keystroke and on every programmatic assignment, including those made
        ' during Load.
        Dim Classe_fichier_INI As New Class_Fichier_Ini

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Sauvegarde de l'adresse email dans le fichier INI 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        Classe_fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "ACCOUNT-EMAIL", TextBox_Email.Text)

    End Sub

    ''' <summary>
    ''' Copier le numero de licence dans le presse papier 
    ''' </summary>
    Private Sub Button_copier_Click(sender As Object, e As EventArgs) Handles Button_copier.Click
        ' The key box is filled only by the Load handler, so this copies the derived SID-based
        ' key.
        Dim Str_Key As String = TextBox_Key.Text
        ' Copier le contenu de TextBox_Key dans le presse-papiers si le champ n'est pas vide
        If Str_Key IsNot Nothing AndAlso Str_Key <> "" Then
            Clipboard.SetText(Str_Key)
        End If

    End Sub

    ''' <summary>
    ''' Fermeture de la boite de dialogue 
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Ouverture de la page de contact 
    ''' </summary>
    Private Sub Button_demande_de_prix_Click(sender As Object, e As EventArgs) Handles Button_demande_de_prix.Click
        ' The contact page opens in the default browser through the shell.
        Process.Start("https://www.editeur.example/contact/")
    End Sub

    ''' <summary>
    ''' Close 
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closing without setting DialogResult leaves the caller without an OK result.
        Me.Close()
    End Sub

End Class
