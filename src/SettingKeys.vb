''' <summary>
''' Setting key names, each equal to its own constant name, shared by SettingDefaults and later
''' lookups so every use spells a key identically.
''' </summary>
Public Class SettingKeys
    Public Const TagDisplayFormat As String = "TagDisplayFormat"
    Public Const ComPortName As String = "ComPortName"
    Public Const Baudrate As String = "Baudrate"
    Public Const AdvancedTagType As String = "AdvancedTagType"
    Public Const BeepWav As String = "BeepWav"
    Public Const BeepOnRead As String = "BeepOnRead"
    Public Const ShowWarnings As String = "ShowWarnings"
    Public Const RemoteComPortName As String = "RemoteComPortName"
    Public Const DisplayMode As String = "DisplayMode"

End Class
