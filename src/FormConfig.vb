' The form reads an RFID reader's version, serial number, output format, tag-type bitmask and
' wireless sync mode into one private structure, shows them in check boxes, a combo box and radio
' buttons, and writes the edited values back. On load it fills the format list, shows itself, then
' reads the configuration; the Refresh menu item repeats the read. Apply sends tag types, output
' format and sync mode in that order and stops at the first failure. Reset asks for confirmation,
' sends a one-byte message to the reader and then reads the configuration again. While any of
' these run, the whole form is disabled and a status text is shown.
Imports Priretra.Utilities.Common
Imports Priretra

Public Class FormConfig

    ' absolute minimum for any useful AIR
    Private Structure CONFIGURATION
        Dim format As Byte
        Dim rf As Byte
        Dim version As String
        Dim snr As String
        ''' <summary>
        ''' Set only after every read succeeds; showCfg uses it to enable or disable all editing
        ''' controls.
        ''' </summary>
        Dim valid As Boolean
        Dim syncMode As Byte
    End Structure

    ' output data formats to display
    Private Enum enumOutputFormat
        ASCII = 1
        Byte_structure = 2
        Compact_coding = 3
        ISO_24631 = 4
        Raw_data = 6
        Short_ASCII_15 = 7
        NLIS = 8
        Short_ASCII_16 = 23
        ASCII_SCP = 33
    End Enum

    ''' <summary>
    ''' Each tag type is one bit of a single byte, so types combine: FDX plus HDX gives 2 Or 4 = 6,
    ''' and HDXADV is the top bit, 128.
    ''' </summary>
    Private Enum enumTagType
        FDX = 2
        HDX = 4
        H4002 = 8
        HDXADV = 128
    End Enum

    Private cfg As CONFIGURATION
    ''' <summary>
    ''' Configuration item numbers passed to the reader's GetCfg and SetCfg calls.
    ''' </summary>
    Private Const CFG_OUTPUTFORMAT As Byte = 50
    Private Const CFG_TAGTYPES As Byte = 51
    Private Const CFG_SYNCMODE As Byte = 66


    ' get the CONFIGURATION structure
    ' returns true if success, cfg with just version if false
    Private Function GetCfg() As Boolean
        ' Clearing first means that after a failed read valid is False and the fields hold only
        ' what was read before the failure, not values from an earlier read.
        cfg = New CONFIGURATION ' clear
        If myRfidReader.GetVersion(cfg.version) = False Then
            Return False
        End If
        If myRfidReader.GetSNR(cfg.snr) = False Then
            Return False
        End If
        ' Shown before the configuration reads, so the reader is still identified if a later read
        ' fails.
        TextBoxVersion.Text = String.Format("Reader: {0} #{1}", cfg.version, cfg.snr)

        If myRfidReader.GetCfg(CFG_OUTPUTFORMAT, cfg.format) = False Then
            Return False
        End If
        If myRfidReader.GetCfg(CFG_TAGTYPES, cfg.rf) = False Then
            Return False
        End If
        If myRfidReader.GetCfg(CFG_SYNCMODE, cfg.syncMode) = False Then
            Return False
        End If
        cfg.valid = True
        Return True
    End Function

    Private Sub showCfg()
        With CheckBoxFDX
            ' With rf = 6, FDX and HDX are checked and H4002 and HDXADV are not.
            .Checked = (cfg.rf And enumTagType.FDX) <> 0
            .Enabled = cfg.valid
        End With
        With CheckBoxHDX
            .Checked = (cfg.rf And enumTagType.HDX) <> 0
            .Enabled = cfg.valid
        End With
        With CheckBoxH4002
            .Checked = (cfg.rf And enumTagType.H4002) <> 0
            .Enabled = cfg.valid
        End With
        With CheckBoxHDXADV
            .Checked = (cfg.rf And enumTagType.HDXADV) <> 0
            .Enabled = cfg.valid
        End With

        ' When the read failed, -1 matches no list entry, so the combo box keeps whatever it
        ' showed before.
        setComboBoxOutputFormat(IIf(cfg.valid, cfg.format, -1))
        ButtonSetApply.Enabled = cfg.valid
        With RadioButtonWSyncON
            ' Only bit 0 of the sync mode counts, so exactly one of the two radio buttons ends up
            ' checked.
            .Checked = ((cfg.syncMode And 1) = 1)
            .Enabled = cfg.valid
        End With
        With RadioButtonWSyncOFF
            .Checked = Not ((cfg.syncMode And 1) = 1)
            .Enabled = cfg.valid
        End With
    End Sub

    ' get the configuration and insert it to ctrls
    Private Function GetConfiguration(Optional ByVal showInfoText As Boolean = True) As Boolean
        Me.Enabled = False
        showStatus("reading configuration...")
        Dim ret As Boolean = GetCfg()
        showStatus()
        showCfg()
        ' set operation complete
        Me.Enabled = True
        ' The reset path passes False because it shows its own result message.
        If ret = False And showInfoText Then
            ' not a valid AIR
            MsgBox("failed to read AIR configuration", MsgBoxStyle.Critical)
        End If
        Return ret
    End Function


    ' fill the combobox with the data structures to display
    Private Sub fillComboBoxOutputFormat()
        With ComboBoxOutputFormat.Items
            .Clear()
            .Add(New Mylist("ASCII", enumOutputFormat.ASCII))
            .Add(New Mylist("Byte structure", enumOutputFormat.Byte_structure))
            .Add(New Mylist("Compact coding", enumOutputFormat.Compact_coding))
            .Add(New Mylist("ISO 24631", enumOutputFormat.ISO_24631))
            .Add(New Mylist("NLIS", enumOutputFormat.NLIS))
            .Add(New Mylist("Raw data", enumOutputFormat.Raw_data))
            .Add(New Mylist("Short ASCII 15", enumOutputFormat.Short_ASCII_15))
            .Add(New Mylist("Short ASCII 16", enumOutputFormat.Short_ASCII_16))
            .Add(New Mylist("ASCII + SCP", enumOutputFormat.ASCII_SCP))
        End With
    End Sub

    ''' <summary>
    ''' A linear search by ItemData. If nothing matches, SelectedIndex is left unchanged; this also
    ''' happens when the reader reports a format missing from the list.
    ''' </summary>
    Private Sub setComboBoxOutputFormat(ByVal itemdata As Integer)
        Dim i As Integer
        Dim m As Mylist
        For i = 0 To ComboBoxOutputFormat.Items.Count - 1
            m = CType(ComboBoxOutputFormat.Items.Item(i), Mylist)
            If m.ItemData = itemdata Then
                ComboBoxOutputFormat.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub


    Private Sub FormConfig_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape : Me.Close()
        End Select
    End Sub

    Private Sub FormConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showStatus("")
        fillComboBoxOutputFormat()
        ' The form is shown before the blocking read so that it and the status text are drawn
        ' while the read runs.
        Me.Show()       'so we can draw
        GetConfiguration()
    End Sub

    ' update tag types
    Private Function sendRf() As Boolean
        ' Starts at 0 and each checked box ORs in its bit, so with no boxes checked 0 is sent.
        Dim rf As Byte
        If CheckBoxFDX.Checked Then rf = rf Or enumTagType.FDX
        If CheckBoxHDX.Checked Then rf = rf Or enumTagType.HDX
        If CheckBoxH4002.Checked Then rf = rf Or enumTagType.H4002
        If CheckBoxHDXADV.Checked Then rf = rf Or enumTagType.HDXADV
        Return myRfidReader.SetCfg(CFG_TAGTYPES, rf, False)
    End Function

    ' send the output format
    Private Function sendOutputFormat() As Boolean
        Dim format As Byte
        ' A format the reader reports that the list lacks selects nothing; the reader keeps it.
        If ComboBoxOutputFormat.SelectedItem Is Nothing Then
            Return True
        End If
        format = CType(ComboBoxOutputFormat.SelectedItem, Mylist).ItemData
        Return myRfidReader.SetCfg(CFG_OUTPUTFORMAT, format, False)
    End Function

    ' send wireless sync on/off setting
    Private Function sendWSync() As Boolean
        ' Only 1 or 0 is written, so any other bits the reader held in this setting are replaced.
        Dim syncMode As Byte = IIf(RadioButtonWSyncON.Checked, 1, 0)
        Return myRfidReader.SetCfg(CFG_SYNCMODE, syncMode, False)
    End Function

    ' send the complete settings
    Private Function sendSettings() As Boolean
        operation_begin("updating configuration")
        ' Each send runs only if the previous one succeeded, so a failure can leave earlier
        ' settings applied and later ones unsent.
        Dim ret As Boolean = sendRf()
        If ret Then
            ret = sendOutputFormat()
        End If
        If ret Then
            ret = sendWSync()
        End If
        operation_end()
        modUTL.showResult(ret, "AIR configuration updated", "failed to updated configuration!")
    End Function


    Private Sub ButtonSetApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetApply.Click
        sendSettings()
    End Sub
    ' show status string on top of panels
    Private Sub showStatus(Optional ByVal strStatus As String = "")
        With ButtonShowStatus
            .Text = strStatus
            ' An empty string hides the button, so calling showStatus with no argument clears the
            ' status.
            .Visible = (.Text.Length > 0)
        End With
    End Sub

    ' send all back to factory settings
    Private Function sendResetAll() As Boolean
        ' Sends the single-byte factory reset message. Only if the reader accepts it is the
        ' configuration read again, so the controls show the reset values.
        Dim ret As Boolean = myRfidReader.GetMsg(New Byte() {24})
        If ret Then
            ret = GetConfiguration(False)
        End If
        Return ret
    End Function

    Private Function resetAll() As Boolean
        ' Only Yes goes ahead; No and Cancel leave the reader untouched.
        If MsgBox("Reset AIR to factory settings?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            operation_begin("reset all..")
            Dim ret As Boolean = sendResetAll()
            operation_end()
            modUTL.showResult(ret, "Reset OK", "failed to reset settings")
            Return ret
        End If

    End Function

    Private Sub MenuItemRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemRefresh.Click
        GetConfiguration()
    End Sub

    Private Sub MenuItemResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemResetAll.Click
        resetAll()
    End Sub

    Private Sub MenuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Must be paired with operation_end, or the form stays disabled with the status still showing.
    ''' </summary>
    Private Sub operation_begin(ByVal strMsg As String)
        Me.Enabled = False
        showStatus(strMsg)
    End Sub
    Private Sub operation_end()
        Me.showStatus()
        Me.Enabled = True
    End Sub
End Class
