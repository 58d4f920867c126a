' Finds an attached Unikey hardware key, logs on to the first one found and reads its time module
' to decide whether the licence is still valid. It can also show French messages to the user.
Imports System.Runtime.InteropServices
Imports Unikey.Net.Apis
Imports Microsoft.VisualBasic.ApplicationServices

Public Class Class_DRANERO

    Private pPassword1 As UShort = 30606
    Private pPassword2 As UShort = 26253
    Private buffer(250) As Byte
    Private keyhand(32), hid(16), keynumber As Long
    Private str As String
    Public Function Verification_key(Optional Bool_indiquer_message As Boolean = False) As Boolean
        Dim return_key_ok As Boolean = False
        Dim rc2 As Integer
        ' Find fills keyhand with the handles of the attached keys, and only keyhand(0) is used
        ' afterwards. Its return code is not read, so a missing key shows up as a failed logon
        ' below.
        UnikeyAppApis.UniKey_Find(keyhand, hid, keynumber)
        rc2 = UnikeyAppApis.UniKey_User_Logon(keyhand(0), pPassword1, pPassword2)
        Dim countdown As Long = 0
        Dim expired As UShort = 0
        ' Logon returns 0 on success. Any other code leads to the "incompatible or missing key"
        ' message and a False result.
        If rc2 = 0 Then
            ' only allow user to logon successfully
            UnikeyAppApis.UniKey_Check_Time_Module_Now(keyhand(0), 0, countdown, expired)
            ' The message treats countdown as days left. For example, 12 gives True and, with
            ' messages on, a warning. A countdown of 0 or less gives False.
            If countdown > 0 Then
                'valide
                return_key_ok = True

                If countdown < 30 Then
                    ' + messagebox
                    If Bool_indiquer_message = True Then
                        MsgBox("Votre licence arrive à expiration dans " & countdown & "jours")
                    End If
                End If
            Else
                'expired and end
                If Bool_indiquer_message = True Then
                    MsgBox("Votre clef est arrivée à expiration merci de contacter DRANERO-BrasaNix")
                End If

            End If
        Else
            ' + message
            If Bool_indiquer_message = True Then
                MsgBox("Votre clef n'est pas compatible avec le logiciel DRANERO BRASANIX ou clef introuvable")
            End If
        End If
        Return return_key_ok

    End Function
End Class
