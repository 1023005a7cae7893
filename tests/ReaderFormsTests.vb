''' <summary>
''' The dialogs that talk to the reader: configuration, advanced tags, diagnostics and remote
''' connection. Each opens the port as the main window does before it shows them.
''' </summary>
Public Class ReaderFormsTests

    ''' <summary>
    ''' Gives back the path of the new port file, which is also stored as the ComPortName setting.
    ''' Path.GetTempFileName has already created the file, empty. The reader's PortOpen setter opens
    ''' only when its PortName names a file that exists, and it starts reading at the file's current
    ''' end.
    ''' </summary>
    Private Function openPort() As String
        Dim port As String = UsePortFile()
        loadIniSettings()
        myRfidReader.PortOpen = True
        Return port
    End Function

    ''' <summary>
    ''' Factory values come from the reader's resetCfg: tag types 2 Or 4 (FDX and HDX checked, H4002
    ''' not), sync mode 0 and output format 2, byte structure. SetCfg keeps each value for the run
    ''' whatever save says, so a second FormConfig must show what the first one applied.
    ''' </summary>
    <Fact>
    Public Sub ConfigurationAppliedIsReadBackAndResetRestoresFactoryValues()
        openPort()
        Dim config As New FormConfig
        Try
            config.Show()
            Assert.StartsWith("Reader: ", config.TextBoxVersion.Text)
            Assert.True(config.CheckBoxFDX.Checked And config.CheckBoxHDX.Checked)
            Assert.False(config.CheckBoxH4002.Checked)
            config.CheckBoxH4002.Checked = True
            config.RadioButtonWSyncON.Checked = True
            config.ComboBoxOutputFormat.SelectedIndex = 0
            Assert.Equal(1, AnsweringMessageBoxes(Sub() config.ButtonSetApply.PerformClick()))
            config.Close()

            config = New FormConfig
            config.Show()
            Assert.True(config.CheckBoxH4002.Checked)
            Assert.True(config.RadioButtonWSyncON.Checked)
            Assert.Equal("ASCII", config.ComboBoxOutputFormat.Text)

            ' Reset asks first, then says it is done.
            Assert.Equal(2, AnsweringMessageBoxes(Sub() config.MenuItemResetAll.PerformClick()))
            Assert.False(config.CheckBoxH4002.Checked)
            Assert.True(config.RadioButtonWSyncOFF.Checked)
            Assert.Equal("Byte structure", config.ComboBoxOutputFormat.Text)
        Finally
            config.Close()
            myRfidReader.PortOpen = False
        End Try
    End Sub

    ''' <summary>
    ''' Output format 5 is not one of the list's choices, and Apply must leave the reader's value as
    ''' it was. The Finally sends message {24}, which runs resetCfg. This matters because
    ''' myRfidReader is shared with the other tests, and under any format but 2 the poller stops
    ''' appending the tag type and running read count to TagNumberString.
    ''' </summary>
    <Fact>
    Public Sub ConfigurationAppliedKeepsAnOutputFormatTheListLacks()
        Const outputFormat As Byte = 50
        openPort()
        myRfidReader.SetCfg(outputFormat, 5, False)
        Dim config As New FormConfig
        Try
            config.Show()
            Assert.Equal(1, AnsweringMessageBoxes(Sub() config.ButtonSetApply.PerformClick()))
            Dim format As Byte
            Assert.True(myRfidReader.GetCfg(outputFormat, format))
            Assert.Equal(5, CInt(format))
        Finally
            config.Close()
            myRfidReader.GetMsg(New Byte() {24})
            myRfidReader.PortOpen = False
        End Try
    End Sub

    ''' <summary>
    ''' The tag line is written before the port is open, so it is never reported as a read.
    ''' uidInField still reads the whole file and takes its last line, giving UID F9C000BC614E, the
    ''' hex after the first four digits. Written blocks stay in the reader's memory for that UID,
    ''' and the read gives them back.
    ''' </summary>
    <Fact>
    Public Sub AdvancedTagWrittenIsReadBack()
        Dim port As String = UsePortFile()
        loadIniSettings()
        AppendTags(port, "5 8000F9C000BC614E")
        Dim advanced As New FormAdvanced
        Try
            advanced.Show()
            advanced.TextBoxTagData.Text = "HELLO"
            advanced.ButtonWrite.PerformClick()
            advanced.TextBoxTagData.Text = ""
            advanced.ButtonRead.PerformClick()
            Assert.Equal("HELLO", advanced.TextBoxTagData.Text)
            Assert.Equal("UID F9C000BC614E", advanced.LabelUID.Text)
        Finally
            advanced.Close()
        End Try
    End Sub

    ''' <summary>
    ''' SendMsg answers &amp;H83 with 5000 as two bytes, &amp;H13 then &amp;H88 (19 * 256 + 136 =
    ''' 5000), and raises MsgReceived. WaitFor pumps messages until the label shows the value.
    ''' </summary>
    <Fact>
    Public Sub DiagnosticsShowsTheAntennaVoltage()
        openPort()
        Dim diagnostics As New FormDiagnostics
        Try
            diagnostics.Show()
            diagnostics.RadioButtonUANT.Checked = True
            Assert.True(WaitFor(Function() diagnostics.LabelUantValue.Text = "5000"))
        Finally
            diagnostics.Close()
            myRfidReader.PortOpen = False
        End Try
    End Sub

    <Fact>
    Public Sub RemoteConnectionNamesTheReadersPort()
        Dim port As String = openPort()
        Dim remote As New FormRemoteConnection
        Try
            remote.Show()
            remote.TimerAutoconnect.Enabled = False
            Assert.StartsWith("reader: [" & port & "][open=False]", remote.LabelConnectionStatus.Text)
        Finally
            remote.Close()
        End Try
    End Sub

End Class
