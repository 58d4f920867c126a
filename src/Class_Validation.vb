Option Compare Text

''' <summary>
''' Licence helper of the main window. The licence itself is confirmed only by the licence server
''' (Form_Connexion); this program has no other way to grant one, so Verification_Logiciel never
''' reports a valid licence: it makes no key, decodes nothing and has no bypass.
''' </summary>
Public Class Class_Validation

    ''' <summary>
    ''' States a licence check can report. Key_Bloqué is the refusal the main window acts on
    ''' (Function_verification_connexion closes the window). It is the first member, so an
    ''' Etat_Licence that was never assigned also reads as refused.
    ''' </summary>
    Public Enum Etat_Licence
        Key_Bloqué = 0
    End Enum

    ''' <summary>
    ''' The software number is the version of this program's assembly, for example "1.0.0.0".
    ''' </summary>
    Public Function Function_Str_Numero_Logiciel() As String
        Return My.Application.Info.Version.ToString
    End Function

    ''' <summary>
    ''' True when the path names an existing file. An empty path, a folder or an invalid path gives
    ''' False.
    ''' </summary>
    Public Function Function_Bool_File_Existe(ByVal Str_path_fichier As String) As Boolean
        Return IO.File.Exists(Str_path_fichier)
    End Function

    ''' <summary>
    ''' Checks the licence of the given account e-mail and key. No licence server is reachable
    ''' from this check, so no licence can be confirmed and the answer is always the refusal
    ''' Key_Bloqué, whatever the e-mail and key.
    ''' </summary>
    Public Function Verification_Logiciel(ByVal Str_Email As String, ByVal Str_Key As String) As Etat_Licence
        Return Etat_Licence.Key_Bloqué
    End Function

End Class
