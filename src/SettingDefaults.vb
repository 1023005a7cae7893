''' <summary>
''' Default setting values as key/value string rows, passed to the Settings constructor in Global;
''' each key comes from SettingKeys and each value is kept as text.
''' </summary>
Public Class SettingDefaults
    Private Const DEFAULT_PORTNAME As String = "COM1"
    Public Shared Values(,) As String = {{SettingKeys.TagDisplayFormat, "3"}, {SettingKeys.AdvancedTagType, "0"}, {SettingKeys.BeepWav, "voicbeep"}, _
                                        {SettingKeys.BeepOnRead, "0"}, {SettingKeys.ShowWarnings, "1"}, {SettingKeys.DisplayMode, "0"}, _
                                        {SettingKeys.RemoteComPortName, "COM7"}, {SettingKeys.ComPortName, DEFAULT_PORTNAME}, {SettingKeys.Baudrate, "9600"}}

End Class
