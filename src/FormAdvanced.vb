' Edits and transfers the user data of an RFID tag, shown both as 48 two-digit hex boxes and as
' one ASCII text field that mirror each other. Load builds the box grid, restores the tag type on
' Windows CE and picks a radio button, after which setMode sizes the fields from the TAGMEM values
' in myTag. Read, write and lock each disable the controls, open the reader port, read the tag's
' six-byte UID into uid6, run the block commands that need it, close the port and show any failure
' string in a message box. Typing in either view refreshes the other, and two flags stop the two
' refresh paths from triggering each other.
Imports System.Threading

Public Class FormAdvanced

    Private Const NUMTEXTBOXES As Integer = 48
    ''' <summary>
    ''' Hex boxes in tab order, where index i holds user byte i, laid out 8 per row, so box 8 starts
    ''' row two.
    ''' </summary>
    Private txtHex(NUMTEXTBOXES - 1) As TextBox
    ''' <summary>
    ''' True while TextBoxTagData has focus, so hex boxes rewritten from the text field neither move
    ''' focus nor rewrite the text field in turn.
    ''' </summary>
    Private bEditText As Boolean
    ''' <summary>
    ''' Set while showText writes the text field, so TextBoxTagData_TextChanged does not rewrite the
    ''' hex boxes from that same text.
    ''' </summary>
    Private bDoNotUpdateTxtHex As Boolean
    ''' <summary>
    ''' Tag UID from the last readUID, which the read, write and lock calls pass to the reader along
    ''' with the command.
    ''' </summary>
    Private uid6() As Byte


    ''' <summary>
    ''' Layout values for one tag type, plus a buffer sized by init for 16 blocks of 4 bytes.
    ''' </summary>
    Public Structure TAGMEM
        Public tagType As Byte 'Tag-type 0=FDX, 1=HDX
        Public cmd As Byte '   209(0xD1) for FDX, 208(0xD0) for HDX
        Public numUserDataBlocks As Byte ' number of Userdata blocks (10(=40 bytes) for FDX, 12(=48) for HDX)
        Public idxFirstUserBlock As Byte ' user blocks: for FDX+HDX: 4...13, for HDX 4...15
        Public idxLastUserBlock As Byte '  FDX: 13, HDX: 15
        Public numUserBytes As Integer '  FDX: 40 bytes, HDX: NUMTEXTBOXES bytes
        Public configBlock() As Byte 'data of Configuration block
        Public dataBlock(,) As Byte 'data of data blocks
        Public Sub init(ByVal newTagType As Byte)
            ReDim dataBlock(15, 3) 'array of bytes(16 blocks with 4 bytes)
            tagType = newTagType
            ' Only 0 selects the first branch; every other value, including 1, takes the second
            ' branch with two more user blocks (4 to 15), covering all 48 boxes.
            Select Case tagType
                Case 0 'FDX
                    cmd = &HD1
                    numUserDataBlocks = 10
                    idxFirstUserBlock = 4
                    idxLastUserBlock = 13
                    numUserBytes = 40
                Case Else 'HDX
                    cmd = &HD0
                    numUserDataBlocks = 12
                    idxFirstUserBlock = 4
                    idxLastUserBlock = 15
                    numUserBytes = NUMTEXTBOXES
            End Select
        End Sub

    End Structure

    ''' <summary>
    ''' Current tag settings, reinitialised by setMode whenever the radio buttons change.
    ''' </summary>
    Private myTag As TAGMEM

#Region " VB-Fehler"
    ''' <summary>
    ''' Box 0 is the designer's TextBox1, and the other 47 are created at runtime with its size and
    ''' placed on a grid relative to it, then all of them get the same focus, text and key handlers.
    ''' </summary>
    Private Sub loadTextboxes()
        PanelHexData.BackColor = SystemColors.Control
        For idx As Integer = 0 To NUMTEXTBOXES - 1
            Dim hexBox As TextBox
            If idx > 0 Then
                hexBox = New TextBox()
                With hexBox
                    .Parent = PanelHexData
                    .Parent.Controls.Add(txtHex(idx))
                    ' Created boxes start disabled, and txtHex_enable, reached through setMode at
                    ' load, enables them.
                    .Enabled = False
                    .Size = TextBox1.Size
                    ' Column is idx Mod 8 and row is idx \ 8, so idx 13 lands in column 5, row 1:
                    ' five widths right of and one height below TextBox1.
                    .Left = TextBox1.Left + (idx Mod 8) * TextBox1.Width
                    .Top = TextBox1.Top + (idx \ 8) * TextBox1.Height
                End With
            Else
                hexBox = TextBox1
            End If
            With hexBox
                .TabIndex = idx
                .MaxLength = 2
                AddHandler .GotFocus, New System.EventHandler(AddressOf Me.Texte_GotFocus)
                AddHandler .LostFocus, New System.EventHandler(AddressOf Me.Texte_LostFocus)
                AddHandler .TextChanged, New System.EventHandler(AddressOf Me.Texte_TextChanged)
                AddHandler .KeyPress, New KeyPressEventHandler(AddressOf Me.Texte_KeyPress)
            End With
            txtHex(idx) = hexBox
        Next
        PanelHexData.Visible = True
    End Sub

    Private Sub FormAdvanced_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyasc As Integer = Asc(e.KeyChar)
        If keyasc = Keys.Escape Then
            ' Escape closes the form only while no transfer holds the reader port open.
            If myRfidReader.PortOpen = False Then Me.Close()
        End If
    End Sub

    Private Sub FormAdvanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadTextboxes()
        loadIniSettings()
        ' Type 0 checks RadioButtonHDX, which makes setMode pass 0 back to init, so the loaded
        ' type survives. Checking a button can also fire its CheckedChanged handler, and the
        ' explicit setMode below covers the case where it does not.
        Select Case myTag.tagType
            Case 0
                RadioButtonHDX.Checked = True
            Case Else
                RadioButtonFDX.Checked = True
        End Select
        setMode()
    End Sub

#End Region

#Region "txtHex-Felder"

#Region "texteditor"

    'Handles when textbox gets focus and selects its text
    Private Sub Texte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim hexBox As TextBox = CType(sender, TextBox)
        hexBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Once a hex box holds two digits, focus moves to the next box and the text field is rebuilt
    ''' from the boxes.
    ''' </summary>
    Private Sub Texte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skipped while the text field is being edited, because textToTxtHex then fills the boxes
        ' and each filled box would otherwise take focus.
        If bEditText Then Exit Sub
        Dim hexBox As TextBox = CType(sender, TextBox)
        If hexBox.Text.Length < 2 Then Exit Sub
        Dim curIdx As Integer = -1
        ' The search stops one short of the last box, so filling box 47 leaves curIdx at -1 and
        ' focus stays put, since there is no next box.
        For idx As Integer = LBound(txtHex) To UBound(txtHex) - 1
            If hexBox Is txtHex(idx) Then
                curIdx = idx
                Exit For
            End If
        Next
        If curIdx > -1 Then txtHex(curIdx + 1).Focus()
        showText()
    End Sub

    ''' <summary>
    ''' Only backspace, tab, digits and lowercase a to f get through, and Texte_LostFocus uppercases
    ''' the result when the box is left.
    ''' </summary>
    Private Sub Texte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case e.KeyChar
            Case ChrW(Keys.Back)
            Case ChrW(Keys.Tab)
            Case "0"c To "9"c
            Case "a"c To "f"c
            Case Else
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Builds the text field from consecutive boxes and stops at the first zero or empty box, as a
    ''' string terminator, so boxes 41, 42, 00, 43 give "AB".
    ''' </summary>
    Private Sub txtHexToText(ByVal idxStart As Integer, ByVal idxLast As Integer)
        Dim intASCII As Integer 'ASCII value
        Dim str As String = ""
        For i As Integer = idxStart To idxLast
            intASCII = Val("&h" & txtHex(i).Text)
            ' Val of "&h" alone is 0, so an empty box also ends the text.
            If intASCII <= 0 Then Exit For
            str &= Chr(intASCII)
        Next
        TextBoxTagData.Text = str
    End Sub

    Private Sub txtHex_disable()
        PanelHexData.Enabled = False
    End Sub

    Private Sub txtHex_enable()
        For idxBox As Integer = LBound(txtHex) To UBound(txtHex)
            txtHex(idxBox).Enabled = True
            ' UBound is 47, so boxes below 40 are always visible, and boxes 40 to 47 appear only
            ' when tagType is not 0, the type with 40 user bytes.
            txtHex(idxBox).Visible = idxBox < UBound(txtHex) - 7 Or myTag.tagType <> 0
        Next idxBox
        PanelHexData.Enabled = True
    End Sub

    Private Sub setMode()
        ' A checked RadioButtonFDX gives tagType 1, which init handles in its non-zero branch, and
        ' the text field's MaxLength then follows numUserBytes, 40 or 48.
        myTag.init(IIf(RadioButtonFDX.Checked, 1, 0))
        TextBoxTagData.MaxLength = myTag.numUserBytes
        txtHex_enable()
    End Sub

    ''' <summary>
    ''' With RadioButtonFDX checked, all 48 boxes feed the text, and otherwise the first 40 do,
    ''' matching the boxes setMode made visible.
    ''' </summary>
    Private Sub showText()
        bDoNotUpdateTxtHex = True
        If RadioButtonFDX.Checked Then
            txtHexToText(0, 47)
        Else
            txtHexToText(0, 39)
        End If
        bDoNotUpdateTxtHex = False
    End Sub


    'Handles when textbox text loses focus and makes text uppercase
    Private Sub Texte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim hexBox As TextBox = CType(sender, TextBox)
        hexBox.Text = hexBox.Text.ToUpper()
    End Sub

    ''' <summary>
    ''' Writes one character code per box from idxStart on, and pads boxes past the end of the text
    ''' with 0 so old bytes are cleared, so text "AB" over boxes 0 to 39 writes the codes 65 and 66
    ''' followed by 38 zeros.
    ''' </summary>
    Private Sub textToTxtHex(ByVal idxStart As Integer, ByVal idxLast As Integer)
        Dim writeval As Byte
        Dim idxText As Integer = 0
        Dim str As String = TextBoxTagData.Text
        For idxBox As Integer = idxStart To idxLast
            If idxText < str.Length Then
                writeval = Asc(str.Substring(idxText, 1))
            Else
                writeval = 0
            End If
            txtHex(idxBox).Text = strByteHex(writeval)
            idxText += 1
        Next idxBox
    End Sub

    Private Sub showTxtHex()
        If RadioButtonFDX.Checked Then
            textToTxtHex(0, 47)
        Else
            textToTxtHex(0, 39)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Shows progress on ButtonShowStatus. Refresh paints it at once because the transfers run on
    ''' the UI thread, and a positive sleepTime then blocks that thread so the message stays on
    ''' screen.
    ''' </summary>
    Private Sub status(ByVal s As String, Optional ByVal soundFile As String = "", Optional ByVal sleepTime As Integer = 0)
        With ButtonShowStatus
            .Text = s
            .Refresh()
            If soundFile.Length > 0 Then myRfidReader.PlaySound(soundFile)
            If sleepTime > 0 Then Thread.Sleep(sleepTime)
        End With
    End Sub

    ''' <summary>
    ''' Passing False blanks the label, while True shows "UID " followed by each byte through
    ''' strByteHex, or nothing for an empty UID.
    ''' </summary>
    Private Sub showUID(Optional ByVal uidAnzeigen As Boolean = True)
        Dim str As String = ""
        With LabelUID
            If uidAnzeigen Then
                If uid6.Length > 0 Then
                    str = "UID "
                    For idxByte As Integer = 0 To uid6.Length - 1
                        str &= strByteHex(uid6(idxByte))
                    Next idxByte
                End If
            End If
            LabelUID.Text = str
        End With
    End Sub

    ''' <summary>
    ''' The emptied boxes hold fewer than two characters, so each one's Texte_TextChanged returns
    ''' early without moving focus.
    ''' </summary>
    Private Sub clearAll()
        PanelHexData.Visible = False
        TextBoxTagData.Text = ""
        For idxBox As Integer = LBound(txtHex) To UBound(txtHex)
            txtHex(idxBox).Text = ""
        Next idxBox
        PanelHexData.Visible = True
    End Sub

    ''' <summary>
    ''' Copies an 8-byte reply (two blocks) into boxes idx to idx+7, so idx must be at most 40 and
    ''' b8 must hold 8 bytes.
    ''' </summary>
    Private Sub bytes8ToTxtHex(ByVal idx As Integer, ByVal b8() As Byte)
        For i As Integer = 0 To 7
            txtHex(idx + i).Text = strByteHex(b8(i))
        Next i
    End Sub

    ''' <summary>
    ''' Packs four boxes into the bytes of one block, and an empty box reads as 0 because
    ''' Val("&amp;h") is 0.
    ''' </summary>
    Private Function txtHexToBytes4(ByVal idx As Integer) As Byte()
        Dim b(3) As Byte
        For i As Integer = 0 To 3
            b(i) = Val("&h" & txtHex(idx + i).Text)
        Next i
        Return b
    End Function

    ''' <summary>
    ''' False disables input and shows ButtonShowStatus centred over the hex panel, while True
    ''' restores input and re-applies the box visibility for the tag type.
    ''' </summary>
    Private Sub enableControls(ByVal eflag As Boolean)
        ButtonRead.Enabled = eflag
        ButtonWrite.Enabled = eflag
        With ButtonShowStatus
            .Visible = Not eflag
            If .Visible Then
                .Parent = Me
                .Enabled = True
                .BringToFront()
                ' A 400-wide panel and a 100-wide button give an offset of 150 from the panel's
                ' left edge.
                .Left = (PanelHexData.Width - .Width) \ 2 + PanelHexData.Left
                .Top = (PanelHexData.Height - .Height) \ 2 + PanelHexData.Top
                .Focus()
            End If
        End With
        Label1.Enabled = eflag
        LabelTagType.Enabled = eflag
        TextBoxTagData.Enabled = eflag
        RadioButtonFDX.Enabled = eflag
        RadioButtonHDX.Enabled = eflag
        If eflag Then txtHex_enable() Else txtHex_disable()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Returns an empty string on success or a message on failure, the convention every transfer
    ''' function here follows, and a reply shorter than 6 bytes counts as failure.
    ''' </summary>
    Private Function readUID() As String
        showUID(False)
        status("read UID...")
        uid6 = myRfidReader.Adv_read_uid(myTag.cmd)
        If uid6.Length < 6 Then Return "failed to read UID"
        showUID(True)
        Return ""
    End Function

    Private Function testdatenlesen() As String
        clearAll()
        Dim ret As String = readUID()
        If ret.Length > 0 Then Return ret
        ' read user data blocks
        Dim data_ret() As Byte
        Dim txtHexIdx As Integer = 0
        ' Reads blocks in pairs starting at 4, 6 and so on up to 14, so six reads cover blocks 4
        ' to 15 and up to 48 boxes whatever the tag type.
        For idxBlock As Byte = 4 To 14 Step 2
            '  read 2 blocks (8 bytes)
            status(String.Format("read block #{0}", idxBlock))
            data_ret = myRfidReader.Adv_read_data(myTag.cmd, idxBlock, 2, uid6)
            ' An empty reply aborts the read, leaving the boxes already filled as they are.
            If data_ret.Length < 1 Then
                Return "reading data failed"
            End If
            ' A reply of any other length is skipped without advancing txtHexIdx, so later pairs
            ' shift down into the skipped boxes.
            If data_ret.Length = 8 Then
                Call bytes8ToTxtHex(txtHexIdx, data_ret)
                txtHexIdx += 8
            End If
        Next idxBlock
        Call showText()
        status("read successful", readBeepWavFilename, 1000)
        Return ""
    End Function

    Private Sub testRead()
        Dim retString As String = ""
        clearAll()
        status("please wait")
        enableControls(False)
        ' The port stays open only for the transfer and is closed before any error box, so Escape
        ' can close the form afterwards.
        myRfidReader.PortOpen = True
        retString = testdatenlesen()
        myRfidReader.PortOpen = False
        If retString.Length > 0 Then MsgBox(retString, MsgBoxStyle.Critical)
        enableControls(True)
    End Sub

#End Region

#Region "schreiben"

    Private Function testdatenschreiben() As String
        Dim ret As String = readUID()
        If ret.Length > 0 Then Return ret
        Dim txtHexIdx As Integer = 0
        ' Each user block takes four boxes in order: block 4 takes boxes 0 to 3 and block 5 boxes
        ' 4 to 7, up to block 13 (boxes 36 to 39) for type 0, or block 15 (boxes 44 to 47)
        ' otherwise.
        For idxBlock As Byte = myTag.idxFirstUserBlock To myTag.idxLastUserBlock
            Dim b() As Byte
            b = txtHexToBytes4(txtHexIdx)
            status(String.Format("write block #{0}", idxBlock))
            Dim iRet As Integer = myRfidReader.Adv_write_block(myTag.cmd, idxBlock, uid6, b)
            ' The first non-zero reader result stops the loop, so earlier blocks stay written and
            ' later blocks keep their old content.
            If iRet <> 0 Then Return "write failed"
            txtHexIdx += 4
        Next idxBlock
        status("write successful", " ", 1000)
        Return ""
    End Function

    ''' <summary>
    ''' Same port and control handling as testRead, but the boxes are kept and the status text is
    ''' cleared afterwards.
    ''' </summary>
    Private Sub testWrite()
        Dim retString As String = ""
        enableControls(False)
        myRfidReader.PortOpen = True
        retString = testdatenschreiben()
        myRfidReader.PortOpen = False
        If retString.Length > 0 Then MsgBox(retString, MsgBoxStyle.Critical)
        status("")
        enableControls(True)
    End Sub

#End Region

    Private Sub ButtonRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRead.Click
        Call testRead()
    End Sub

#Region "txtHex-events"


    Private Sub TextBoxTagData_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxTagData.GotFocus
        TextBoxTagData.SelectAll()
        bEditText = True
    End Sub

    Private Sub TextBoxTagData_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxTagData.LostFocus
        bEditText = False
    End Sub

    ''' <summary>
    ''' Typing in the text field rewrites the boxes, unless showText is the one changing it.
    ''' </summary>
    Private Sub TextBoxTagData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxTagData.TextChanged
        If bDoNotUpdateTxtHex Then Exit Sub
        Call showTxtHex()
    End Sub

#End Region

    Private Sub ButtonWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWrite.Click
        Call testWrite()
    End Sub

    ''' <summary>
    ''' Switching types unchecks one button and checks the other, so both handlers run and setMode
    ''' and the save each happen twice.
    ''' </summary>
    Private Sub RadioButtonFDX_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonFDX.CheckedChanged
        setMode()
        saveIniSettings()
    End Sub

    Private Sub RadioButtonHDX_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonHDX.CheckedChanged
        setMode()
        saveIniSettings()
    End Sub

#Region "Load/save settings from INI-file"
    Private Sub loadIniSettings()
        ' Outside Windows CE the stored type is ignored, and myTag keeps its default tagType of 0
        ' until setMode sets it.
        If isWindowsCE() = False Then Exit Sub
        myTag.init([Global].Settings.GetInt(SettingKeys.AdvancedTagType))
    End Sub

    Private Sub saveIniSettings()
        If isWindowsCE() = False Then Exit Sub
        [Global].Settings.SetValue(SettingKeys.AdvancedTagType, myTag.tagType)
    End Sub

#End Region

#Region "test lock"
    ''' <summary>
    ''' Uses the same UID-then-command sequence as a write but sends a lock for a single block, and
    ''' the status text reuses the write wording.
    ''' </summary>
    Private Function testlockblock(ByVal idxLockBlock As Byte) As String
        Dim ret As String = readUID()
        If ret.Length > 0 Then Return ret
        status(String.Format("write block #{0}", idxLockBlock))
        Dim iRet As Integer = myRfidReader.Adv_lock_block(myTag.cmd, idxLockBlock, uid6)
        If iRet <> 0 Then Return "write failed"
        status("lock successful", " ", 1000)
        Return ""
    End Function

    Private Sub testLock()
        Dim retString As String = ""
        enableControls(False)
        myRfidReader.PortOpen = True
        ' Block 6 is the third user block, which holds boxes 8 to 11 after a write.
        retString = testlockblock(6)
        myRfidReader.PortOpen = False
        If retString.Length > 0 Then MsgBox(retString, MsgBoxStyle.Critical)
        status("")
        enableControls(True)
    End Sub

#End Region

    Private Sub ButtonTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTest.Click
        Call testLock()
    End Sub

End Class
