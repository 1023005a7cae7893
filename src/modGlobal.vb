' Keeps the application settings in module-wide variables and moves them to and from
' [Global].Settings. loadIniSettings must run before the reader's port name is valid, and
' saveIniSettings writes the same keys back. The flags are Integers (0 or 1) and are read with
' GetInt. The USB registry check creates only the AIR300 or ABR200 entries the reader reports as
' missing, and only on Windows CE.
#Region " Option Statements "

Option Explicit On 
Option Strict On

#End Region ' Option Statements

Module modGlobal

#Region " Enumerations "

    Public Enum displayModeValues
        SINGLEREAD   ' show very many details of lastest read
        TAGLIST   ' show list of tags
    End Enum

#End Region ' Enumerations

#Region " Variables "

    ''' <summary>
    ''' These defaults stay in effect until loadIniSettings overwrites them, including any value
    ''' after a failed read.
    ''' </summary>
    Public beepOnRead As Integer = 0
    Public comPortName As String
    Public displayMode As displayModeValues
    Public logReads As Integer = 0
    Public showWarnings As Integer = 1
    ''' <summary>
    ''' The codes match the ItemData values offered in FormSettings.
    ''' </summary>
    Public tagDisplayFormat As Integer = 3 ' 1 = HEX, 2 = ISO24631, 3 = NLIS, 4 = Short ASCII 15, 5 = Short ASCII 16

#End Region ' Variables

#Region " Methods "

    ''' <summary>
    ''' The first exception stops the remaining reads, so keys read earlier keep their new values
    ''' and later ones keep their old values, and the error message names this routine.
    ''' </summary>
    Public Sub loadIniSettings()
        Try
            tagDisplayFormat = [Global].Settings.GetInt(SettingKeys.TagDisplayFormat)
            beepOnRead = [Global].Settings.GetInt(SettingKeys.BeepOnRead)
            comPortName = [Global].Settings.GetString(SettingKeys.ComPortName)
            ' The port name is pushed to the reader as soon as it is read.
            myRfidReader.PortName = comPortName
            readBeepWavFilename = [Global].Settings.GetString(SettingKeys.BeepWav)
            showWarnings = [Global].Settings.GetInt(SettingKeys.ShowWarnings)
            ' A stored value other than 0 or 1 leaves displayMode unchanged.
            Select Case [Global].Settings.GetInt(SettingKeys.DisplayMode)
                Case 0
                    displayMode = displayModeValues.SINGLEREAD
                Case 1
                    displayMode = displayModeValues.TAGLIST
            End Select

        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "loadIniSettings")
        End Try
    End Sub

    Public Sub saveIniSettings()
        Try
            [Global].Settings.SetValue(SettingKeys.TagDisplayFormat, tagDisplayFormat)
            [Global].Settings.SetValue(SettingKeys.BeepOnRead, beepOnRead)
            [Global].Settings.SetValue(SettingKeys.ComPortName, comPortName)
            [Global].Settings.SetValue(SettingKeys.BeepWav, readBeepWavFilename)
            [Global].Settings.SetValue(SettingKeys.ShowWarnings, showWarnings)
            ' The enum is saved as its integer value (SINGLEREAD 0, TAGLIST 1), which matches the
            ' Select Case in loadIniSettings.
            [Global].Settings.SetValue(SettingKeys.DisplayMode, CInt(displayMode))
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "saveIniSettings")
        End Try
    End Sub

    Public Sub check_and_create_usb_registry_settings()
        'the usb registry settings need to be in the registry for the rfid-module
        'and for the AIR300 configurator

        If isWindowsCE() = False Then Exit Sub ' just pc...nothing to do

        Dim isPresent As Integer

        ' A nonzero result from the check triggers creation; the result of the create call is not
        ' inspected.
        isPresent = myRfidReader.REG_check_registry_entries_AIR300()
        If isPresent <> 0 Then myRfidReader.REG_create_registry_entries_AIR300()

        isPresent = myRfidReader.REG_check_registry_entries_module_ABR200
        If isPresent <> 0 Then myRfidReader.REG_create_registry_entries_module_ABR200()

    End Sub

#End Region ' Methods

End Module
