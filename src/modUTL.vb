' Small helpers that play the configured read beep, format bytes as two-digit uppercase hex, show
' success or error message boxes and report whether the program runs on Windows CE.
Imports System.Runtime.InteropServices

Module modUTL

    Private Declare Function WCE_PlaySound Lib "CoreDll.dll" Alias "PlaySound" ( _
                ByVal szSound As String, ByVal hMod As IntPtr, ByVal flags As Integer _
            ) As Integer

    Public readBeepWavFilename As String

    Sub readBeep()
        ' &H20001 combines SND_FILENAME and SND_ASYNC, so the call returns at once while the file
        ' plays.
        WCE_PlaySound(readBeepWavFilename, IntPtr.Zero, &H20001)
    End Sub

    Function strBytesHex(ByVal bArray() As Byte, Optional ByVal delimiter As String = " ") As String
        Dim strResult As String = ""
        Dim b As Byte

        For Each b In bArray
            If (strResult.Length > 0) Then
                strResult &= delimiter
            End If
            ' Pads to two digits; {1, 255} with the default delimiter gives "01 FF".
            strResult &= Right("0" & Hex(b), 2)
        Next

        Return strResult
    End Function

    Function strByteHex(ByVal b As Byte) As String
        strByteHex = Right("0" & Hex(b), 2)
    End Function

    Sub showResult(ByVal ok As Boolean, ByVal strOk As String, ByVal strError As String)
        If ok Then
            MsgBox(strOk, MsgBoxStyle.Information)
        Else
            MsgBox(strError, MsgBoxStyle.Critical)
        End If
    End Sub

    Function isWindowsCE() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.WinCE
    End Function
End Module
