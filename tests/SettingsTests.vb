''' <summary>
''' The settings store, the program settings dialog, About and the display formats.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Each view choice is read back through a new Settings, whose constructor lays the saved
    ''' file's key=value lines over the defaults. The value must therefore be on disk: 1 after the
    ''' taglist choice and 0 after single read.
    ''' </summary>
    <Fact>
    Public Sub ChosenViewIsSavedForTheNextStart()
        Dim form As New Form1
        form.Show()
        Try
            form.MenuItemViewTaglist.PerformClick()
            Assert.Equal(1, New Settings(SettingDefaults.Values).GetInt("DisplayMode"))
            form.MenuItemViewSingleRead.PerformClick()
            Assert.Equal(0, New Settings(SettingDefaults.Values).GetInt("DisplayMode"))
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' RFIDReader.AssemblyVersion reads the version of this same assembly, so this is the value the
    ''' label must carry after its prefix.
    ''' </summary>
    <Fact>
    Public Sub AboutShowsTheReaderLibraryVersion()
        Dim main As New Form1
        main.Show()
        Dim about As New FormAbout
        about.Show()
        Try
            Dim readerVersion As String = GetType(Agrident.RFIDReader).Assembly.GetName().Version.ToString()
            Assert.Contains("CFAirClass: " & readerVersion, about.LabelVersion.Text)
        Finally
            about.Close()
            main.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The LoadClients tree is deleted first (False means no error if it is absent), so both client
    ''' keys must be made anew. 8661 and 8660 are the reader's AIR300 and ABR200 product ids, and
    ''' the one AIR300 button must write both.
    ''' </summary>
    <Fact>
    Public Sub ProgramSettingsCreateTheAir300AndAbr200RegistryKeys()
        Const clientKey As String = "Drivers\USB\LoadClients\7438_{0}\Default\Default\AGRIDENT_CDC"
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Drivers\USB\LoadClients", False)
        Dim form As New Form1
        form.Show()
        Try
            ' The dialog is modal: a timer clicks the button in it, then cancels it.
            Dim answered As Integer = 0
            ' The tick stops the timer the first time it sees the dialog, so the button is clicked
            ' only once. MenuItemSettings' PerformClick returns only after the Cancel closes the
            ' dialog, which is why answered is checked afterwards.
            Using timer As New Timer With {.Interval = 100}
                AddHandler timer.Tick, Sub()
                                           Dim dialog As FormSettings = Application.OpenForms.OfType(Of FormSettings).FirstOrDefault()
                                           If dialog Is Nothing Then Exit Sub
                                           timer.Stop()
                                           answered = AnsweringMessageBoxes(Sub() dialog.ButtonRegistrySettingsAir300.PerformClick())
                                           dialog.DialogResult = DialogResult.Cancel
                                       End Sub
                timer.Start()
                form.MenuItemSettings.PerformClick()
            End Using
            Assert.Equal(1, answered)
            For Each productId As Integer In {8661, 8660}
                ' REG_create_registry_entries writes Dll = UsbSerial.dll under each client key.
                Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(String.Format(clientKey, productId))
                    Assert.Equal("UsbSerial.dll", key.GetValue("Dll"))
                End Using
            Next
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Read as parseTag does, bits 38 to 47 of this code give country 999 and the top bit gives the
    ''' animal flag, which ISO24631 shows first. SHORTASCII_16 pads the country to four digits where
    ''' _15 keeps three.
    ''' </summary>
    <Fact>
    Public Sub FormatTagnumberGivesEachDisplayFormat()
        Const hex As String = "8000F9C000BC614E"
        Assert.Equal(hex, formatTagnumber(hex, TAGFORMAT_CONSTANTS.TF_HEX))
        Assert.Equal("1 0 00 00 0 999 000012345678", formatTagnumber(hex, TAGFORMAT_CONSTANTS.TF_ISO24631))
        Assert.Equal("999 000012345678", formatTagnumber(hex, TAGFORMAT_CONSTANTS.TF_NLIS))
        Assert.Equal("999000012345678", formatTagnumber(hex, TAGFORMAT_CONSTANTS.TF_SHORTASCII_15))
        Assert.Equal("0999000012345678", formatTagnumber(hex, TAGFORMAT_CONSTANTS.TF_SHORTASCII_16))
    End Sub

    ''' <summary>
    ''' Values set before Show must fill the controls. After OK the dialog must hand the changes
    ''' back and keep what was left alone, such as WavFilename.
    ''' </summary>
    <Fact>
    Public Sub SettingsDialogShowsItsValuesAndHandsBackChangesOnOK()
        Dim dialog As New FormSettings
        dialog.TagDisplayFormat = 3
        dialog.WavFilename = "voicbeep"
        dialog.BeepOnRead = True
        dialog.LogReads = False
        dialog.ShowWarnings = True
        dialog.Show()
        Assert.Equal("NLIS", dialog.ComboBoxTagFormat.Text)
        Assert.Equal("voicbeep", dialog.ComboBoxWavFiles.Text)
        Assert.True(dialog.CheckBoxBeepOnRead.Checked)
        Assert.False(dialog.CheckBoxLogReads.Checked)
        Assert.True(dialog.CheckBoxIcarWarnings.Checked)

        ' Index 0 must come back as TagDisplayFormat 1, while value 3 showed as NLIS, so list
        ' index and format value differ here.
        dialog.ComboBoxTagFormat.SelectedIndex = 0
        dialog.CheckBoxLogReads.CheckState = CheckState.Checked
        dialog.CheckBoxBeepOnRead.CheckState = CheckState.Unchecked
        dialog.ButtonOK.PerformClick()
        Assert.Equal(DialogResult.OK, dialog.DialogResult)
        Assert.Equal(1, dialog.TagDisplayFormat)
        Assert.True(dialog.LogReads)
        Assert.False(dialog.BeepOnRead)
        Assert.Equal("voicbeep", dialog.WavFilename)
    End Sub

End Class
