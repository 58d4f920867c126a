' Stand-in for the Unikey USB licence dongle's API (a device that cannot be had here).
' No dongle is ever present: every call answers that no key is found, so the program's
' Verification_key returns False. It makes no key and grants nothing.
Namespace Unikey.Net.Apis

    Public NotInheritable Class UnikeyAppApis

        ''' <summary>Error code the device answers when no key is plugged in.</summary>
        Public Const ERROR_UNIKEY_NOT_FOUND As Integer = 200

        Public Shared Function UniKey_Find(ByRef keyHandles As Long(), ByRef hardwareIds As Long(), ByRef keyNumber As Long) As Integer
            keyNumber = 0
            Return ERROR_UNIKEY_NOT_FOUND
        End Function

        Public Shared Function UniKey_User_Logon(keyHandle As Long, password1 As UShort, password2 As UShort) As Integer
            Return ERROR_UNIKEY_NOT_FOUND
        End Function

        Public Shared Function UniKey_Check_Time_Module_Now(keyHandle As Long, moduleNumber As Integer, ByRef countdown As Long, ByRef expired As UShort) As Integer
            countdown = 0
            expired = 1
            Return ERROR_UNIKEY_NOT_FOUND
        End Function

    End Class

End Namespace
