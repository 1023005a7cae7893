' Reads string values from HKEY_LOCAL_MACHINE and offers an interactive check that the AIR300 USB
' driver entries exist, creating them if the user answers Yes.
Imports Microsoft.Win32

Module modRegistry
    Const REGKEY_ABR200 As String = "Drivers\USB\LoadClients\7438_8660\Default\Default\AGRIDENT_CDC" ' for testing
    Function getRegistryString(ByVal strRegistryKey As String, ByVal strRegistryValue As String) As String
        Dim result As String = ""

        Dim registryKey As RegistryKey

        ' A missing key or value yields an empty string rather than an error; found text is cut at
        ' the first NUL, then trimmed.
        registryKey = Registry.LocalMachine.OpenSubKey(strRegistryKey)

        If registryKey Is Nothing Then
            Return result
        Else
            Dim o As String = CStr(registryKey.GetValue(strRegistryValue))
            If Not o Is Nothing Then
                result = remove0(o).Trim
            End If
            registryKey.Close()
        End If

        Return result
    End Function


    Public Sub regtestair300()
        Dim b As Boolean = registry_testEntries_AIR300()
        MsgBox(b)
        If Not b Then
            Dim r As MsgBoxResult = MsgBox("einträge anlegen?", MsgBoxStyle.YesNoCancel)
            If r = MsgBoxResult.Yes Then
                MsgBox(registry_createEntries_AIR300())
            End If
        End If


    End Sub

    Public Function remove0(ByVal s As String) As String
        ' For example, "COM3" followed by a NUL and further characters becomes "COM3".
        Dim index As Integer = s.IndexOf(Chr(0))
        If (index > -1) Then
            s = s.Substring(0, index)
        End If
        Return s
    End Function


End Module
