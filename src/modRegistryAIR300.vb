' Writes and checks the registry entries that load UsbSerial.dll as a COM-prefixed USB serial
' client for two device ids under the shared AGRIDENT_CDC driver name. The test reads only the
' AIR300 client key, so it does not confirm the driver key or the ABR200 key.
Imports Microsoft.Win32

Module modRegistryAIR300

    Private Const AIRxxx_USB_DRIVER_KEY_NAME As String = "AGRIDENT_CDC" 'both ABR, ABR200, AIR300 and ISO
    Public Const AIR300_USB_DRIVER_KEY As String = "Drivers\USB\ClientDrivers\" + AIRxxx_USB_DRIVER_KEY_NAME
    Public Const AIR300_USB_CLIENT_KEY As String = "Drivers\USB\LoadClients\7438_8661\Default\Default\" + AIRxxx_USB_DRIVER_KEY_NAME
    Public Const ABR200_USB_CLIENT_KEY As String = "Drivers\USB\LoadClients\7438_8660\Default\Default\" + AIRxxx_USB_DRIVER_KEY_NAME

    ''' <summary>
    ''' CreateSubKey also opens keys that already exist, so running this again overwrites the same
    ''' values. On an exception the error is shown and the function returns False, the Boolean
    ''' default.
    ''' </summary>
    Public Function registry_createEntries_AIR300() As Boolean
        Try
            Dim registryKey As RegistryKey
            registryKey = Registry.LocalMachine.CreateSubKey(AIR300_USB_DRIVER_KEY)
            registryKey.SetValue("DeviceArrayIndex", 0)
            registryKey.SetValue("Dll", "UsbSerial.dll")
            registryKey.SetValue("Prefix", "COM")
            registryKey.Close()

            registryKey = Registry.LocalMachine.CreateSubKey(AIR300_USB_CLIENT_KEY)
            registryKey.SetValue("Dll", "UsbSerial.dll")
            registryKey.Close()

            registryKey = Registry.LocalMachine.CreateSubKey(ABR200_USB_CLIENT_KEY)
            registryKey.SetValue("Dll", "UsbSerial.dll")
            registryKey.Close()
            Return True
        Catch e As Exception
            MsgBox(e)
        End Try
    End Function

    Public Function registry_testEntries_AIR300() As Boolean
        Dim s As String = modRegistry.getRegistryString(AIR300_USB_CLIENT_KEY, "dll")
        Return Len(s) > 0
    End Function

End Module
