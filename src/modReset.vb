Module modReset
    Private Const POWER_STATE_RESET As Integer = &H800000 ' System restart. Turns the screen on, performs a warm boot, and then starts the normal system startup. Any cold boot registry keys set with RegFlushKeys are cleared. Possible options include the POWER_FORCE option. Windows CE 3.0 and later.

    Private Declare Function SetSystemPowerState Lib "CoreDll.dll" (ByVal psState As String, ByVal StateFlags As Integer, ByVal Options As Integer) As Integer

    ''' <summary>
    ''' Requests a warm boot through the power state. Any exception is rethrown as a plain Exception
    ''' that carries only the message.
    ''' </summary>
    Sub Reboot()
        Try
            SetSystemPowerState(vbNullString, POWER_STATE_RESET, 0)
        Catch e As Exception
            Throw New Exception(e.Message)
        End Try
    End Sub



End Module
