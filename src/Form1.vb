' Drives an RFID tag reader through air and shows what it reads in one of two modes: a tag list
' that counts repeat reads of each distinct tag, or a single read with a progress bar that gives
' up after a timeout. Reader events are passed to the UI thread with BeginInvoke, filtered by port
' state, bIgnoreTags and modeReader, and then handed to showTag. showTag updates the display, the
' animal and country-code warnings and the optional log file. Menu actions first stop reading, and
' dialogs that need the reader open it with modeReader cleared, then close it again. air.PortOpen
' is the state every screen update is drawn from, so updateControls runs after each change to it.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "windows constants and api functions"

    ''' <summary>
    ''' Allows one instance on Windows CE: if a window with the same title already exists, it is
    ''' brought to the front and this start exits without creating a form; elsewhere the form always
    ''' runs.
    ''' </summary>
    Public Shared Sub Main()

        If isWindowsCE() Then
            Dim ourAppWindow As IntPtr = Api.FindWindow(Nothing, appTitleAndVersion())

            If ourAppWindow.Equals(IntPtr.Zero) Then
                Application.Run(New Form1)
            Else
                Api.SetForegroundWindow(ourAppWindow)
                Application.Exit()
            End If
        Else
            Application.Run(New Form1)
        End If

    End Sub

    ''' <summary>
    ''' Assigned in Form1_Load; WithEvents lets air_TagdataReceived handle its TagdataReceived
    ''' event. Every method reading air.PortOpen assumes this is set.
    ''' </summary>
    Public WithEvents air As Agrident.RFIDReader

    Private modeReader As Boolean = True      ' to avoid reading of reader while using advances show form


#End Region

    Private Structure tagDataStruct
        Dim type As Byte
        Dim tagNumber As String
        Dim tagNumberHex As String
    End Structure

    Private strLogfileName As String
    ''' <summary>
    ''' Formatted text of the last tag written to the log, used to skip consecutive duplicates.
    ''' </summary>
    Private strLastTagNumber As String

    ''' <summary>
    ''' Set only while readerOn queries the reader version, so tag events during that exchange are
    ''' dropped.
    ''' </summary>
    Private bIgnoreTags As Boolean

    ''' <summary>
    ''' Once set, updateControls returns at once, so no controls are touched while the form shuts
    ''' down.
    ''' </summary>
    Private bClosing As Boolean = False

    Private counter_showTag As Integer = 0
    Private bIgnoreKeys As Boolean
  
    Private currentTag As tagDataStruct ' passiert während advances reader

#Region " Test for route to Remote connection"


    ''' <summary>
    ''' Pressing 0 opens the remote connection dialog; bIgnoreKeys swallows further keys until that
    ''' modal call returns, so a second press cannot start it again.
    ''' </summary>
    Private Sub Form1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If bIgnoreKeys Then
            e.Handled = True
            Exit Sub
        End If

        Select Case e.KeyChar
            Case Chr(&H30) ' 0
                bIgnoreKeys = True
                remoteConnection()
                bIgnoreKeys = False
        End Select
    End Sub

#End Region


#Region "Form events"

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MenuItem1.MenuItems.Remove(MenuItemTestAir300RegSettings)
        MenuItem1.MenuItems.Remove(MenuItemSetAIR300RegSettings)

        Me.Text = appTitleAndVersion()
        ' Create object in FormLoad event as global object variable
        air = myRfidReader
        ' Testdaten auslesen und in global varibale strCFAirClassVersion abstellen


        strCFAirClassVersion = myRfidReader.AssemblyVersion()

        ' REGISTRY änderungen auf 0 stellen
        check_and_create_usb_registry_settings()


        ' A new log file name is made on each start, so every run writes its own file.
        strLogfileName = makeLogFileName()

        loadIniSettings()

        ' initListview must run before setDisplayMode, because setDisplayMode places the warning
        ' buttons from ListView1's height, which initListview shrinks.
        initListview()
        ButtonTagnumber.Text = ""   ' hack 15.04.2006

        PanelTaglist.Left = 0

        PanelSingleRead.Location = PanelTaglist.Location
        PanelTaglist.Visible = False

        TextBoxTagnumber.TextAlign = HorizontalAlignment.Center

        ' Runs last, after air is assigned, because it ends in updateControls, which reads
        ' air.PortOpen.
        setDisplayMode()

    End Sub    ' Form1_Load


    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Set before readerOff so any control update reached during shutdown is skipped.
        bClosing = True
        readerOff()
        air = Nothing

        My.Forms.FormConfig = Nothing
        My.Forms.FormSettings = Nothing
    End Sub


#End Region


#Region "Listview methods"
    Private Sub initListview()
        With ListView1
            .View = View.Details
            .FullRowSelect = True

            ' Columns take 57, 23 and 20 percent of the width, the last minus 8 pixels; for a
            ' width of 240 that gives 137, 55 and 40.
            .Columns.Add("Tag#", CInt(.Width * 0.57), HorizontalAlignment.Left)
            .Columns.Add("Type", CInt(.Width * 0.23), HorizontalAlignment.Left)
            .Columns.Add("cnt", CInt(.Width * 0.2) - 8, HorizontalAlignment.Left)


            ' Frees room below the list for ButtonTagnumber, which Form1_Resize places right under
            ' the list.
            .Height = (.Height - ButtonTagnumber.Height)

            .Activation = ItemActivation.OneClick   ' 16.10.2006
        End With

        showTagCounter()
    End Sub

    Private Sub showTagCounter()
        With ListView1
            ' The first column header doubles as the counter of distinct tags in the list.
            .Columns(0).Text = String.Format("Tagnumbers ({0})", .Items.Count)
        End With
    End Sub

    Private Sub tagBeep()
        If beepOnRead Then
            readBeep()
        End If
    End Sub

#End Region

#Region " tag helpers"
    ''' <summary>
    ''' Any type code not listed gives an empty string, so the Type column is then blank.
    ''' </summary>
    Private Function tagType2String(ByVal tt As Byte) As String
        Dim strResult As String = ""
        Select Case tt
            Case 5
                strResult = "FDX-B"
            Case 2
                strResult = "H4002"
            Case 1
                strResult = "HDX"
            Case 7
                strResult = "H-ADV"
            Case 6
                strResult = "F-ADV"
        End Select
        Return strResult
    End Function


    Private Sub show_no_animal_tag_warning(ByVal visible As Boolean)
        showShadowButton(ButtonNoAnimalTag, LabelNoAnimalTag, visible)
    End Sub

    Private Sub show_country_code_warning(ByVal visible As Boolean)
        showShadowButton(ButtonInvalidCountryCode, LabelInvalidCountryCode, visible)
    End Sub


    ''' <summary>
    ''' With showWarnings at 0 nothing is changed, not even hiding. When showing, -animalFlag is 0
    ''' only for False (True is -1 in VB), so the no-animal warning appears when the flag is clear.
    ''' The country warning appears only for codes above 999, so the default of -1 never shows it.
    ''' </summary>
    Private Sub show_ICAR_warnings(ByVal visible As Boolean, Optional ByVal animalFlag As Boolean = True, Optional ByVal countryCode As Integer = -1)
        If showWarnings = 0 Then Exit Sub

        If visible Then
            show_no_animal_tag_warning(-animalFlag = 0)
            show_country_code_warning((countryCode > 999))
        Else
            show_no_animal_tag_warning(visible)
            show_country_code_warning(visible)
        End If

    End Sub

    ''' <summary>
    ''' The raw hex string kept in each item's Tag is the key for repeats; a match adds one to the
    ''' count column (for example 3 becomes 4) and takes the latest type, while a new key adds a row
    ''' with count 1.
    ''' </summary>
    Private Sub addTagToListView(ByVal strHex As String, ByVal strTagType As String, ByVal formatieren As Boolean)
        Dim len As Integer = strHex.Trim.Length

        ' Strings shorter than 10 characters after trimming are dropped without touching the list
        ' or the button.
        If len < 10 Then
            Exit Sub  ' no valid tag
        End If

        ButtonTagnumber.Text = formatTagString(strHex, formatieren)

        Dim li As ListViewItem
        For Each li In ListView1.Items
            If CStr(li.Tag) = strHex Then
                With li
                    .SubItems(2).Text = CStr(Val(.SubItems(2).Text) + 1)
                    .SubItems(1).Text = strTagType
                    .Selected = True  'Tag
                End With
                With ListView1
                    .EnsureVisible(li.Index)
                End With
                ' A repeat read leaves the counter header alone because the number of rows did not
                ' change.
                Exit Sub
            End If
        Next


        li = New ListViewItem
        With li
            .Tag = strHex
            .Text = formatTagString(CStr(.Tag), formatieren)
            .SubItems.Add(strTagType)
            .SubItems.Add("1")
        End With

        With ListView1
            .Items.Add(li)
            .EnsureVisible(li.Index)
            .Refresh()
        End With

        li.Selected = True   'Tag
        showTagCounter()
    End Sub

    Private Function formatTagString(ByVal strHex As String, ByVal formatieren As Boolean) As String
        If formatieren Then
            ' tagDisplayFormat is cast to TAGFORMAT_CONSTANTS so the user's display setting picks
            ' the layout of the hex number.
            Return formatTagnumber(strHex, CType(tagDisplayFormat, TAGFORMAT_CONSTANTS))
        Else
            Return strHex
        End If
    End Function

#End Region


#Region " Reader ON/OFF "

    ''' <summary>
    ''' Without searchForReader an already open port counts as success and is left alone. With it,
    ''' the port is opened and then the reader must answer a version query; the result is False if
    ''' it does not, and callers then still call readerOff.
    ''' </summary>
    Private Function readerOn(Optional ByVal searchForReader As Boolean = False) As Boolean
        If air.PortOpen And Not searchForReader Then Return True

        air.PortOpen = True
        ' PortOpen is read back after setting it, so a port that failed to open shows up here.
        Dim bresult As Boolean = air.PortOpen
        If Not bresult Then
            MsgBox("failed to open port", MsgBoxStyle.Critical)
            Return False
        End If

        TimerHideTextBoxTagnumber.Enabled = False    ' Fix für cflash 2.0 mit File open dialog


        ' Search for the Reader
        If searchForReader Then
            Cursor.Current = Cursors.WaitCursor
            ' Tags arriving during the version query are ignored, so a stray read is not shown as
            ' if reading had been started.
            bIgnoreTags = True

            Dim strVersion As String = ""
            bresult = air.GetVersion(strVersion)

            Cursor.Current = Cursors.Default
            bIgnoreTags = False

            If Not bresult Then
                MsgBox("AIR not found", MsgBoxStyle.Critical)
            Else
                ' A successful version query is followed by Clear before the caller starts using
                ' the reader.
                air.Clear()

                Return bresult
            End If
            ' This path is taken when the reader did not answer.
            Return False
        End If

        Return bresult
    End Function

    ''' <summary>
    ''' Stops the tag list idle timer, closes the port, cuts reader power and hides the warnings. It
    ''' does not redraw buttons, so callers follow it with updateControls.
    ''' </summary>
    Private Sub readerOff()
        Timer_read_taglist.Enabled = False

        air.PortOpen = False
        air.PowerSupply = False
        show_ICAR_warnings(False)

    End Sub

    ''' <summary>
    ''' In permanent mode the port stays open for the next tag and only the progress display stops;
    ''' otherwise reading ends fully.
    ''' </summary>
    Private Sub readerOff_singleReader()
        If CheckBoxReadPermanent.Checked Then
            TimerProgress.Enabled = False
            ProgressBarSingleRead.Visible = False
        Else
            readerOff()
        End If
        updateControls()
    End Sub

    ' with my 2215 i get for pressing yellow, blue, green button
    ' F23, F24, escape, ...

    Private Sub keyHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' F23 and F24 only start reading when the port is closed, so holding the key cannot toggle
        ' reading off again.
        Select Case e.KeyCode
            Case Keys.F23, Keys.F24
                If Not air.PortOpen Then
                    Select Case displayMode
                        Case displayModeValues.TAGLIST
                            readButtonToggle(True)
                        Case displayModeValues.SINGLEREAD
                            startRead()
                    End Select
                End If

            Case Keys.Escape
                ' In tag list mode Escape can only stop reading, because readButtonToggle(False)
                ' never starts it.
                If air.PortOpen Then
                    Select Case displayMode
                        Case displayModeValues.TAGLIST
                            readButtonToggle(False)
                        Case displayModeValues.SINGLEREAD
                    End Select
                End If


        End Select

    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        keyHandler(sender, e)
    End Sub


#End Region


#Region "Menu events"

    Private Sub MenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExit.Click
        ' Reading stops before the form closes, so no reader event reaches a closing form.
        stopAllreadings()
        Me.Close()
    End Sub

    Private Sub MenuItemScope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemScope.Click
        show_form_diagnostics()
    End Sub

    Private Sub show_form_diagnostics()
        stopAllreadings()
        ' Opens the reader with a version query; the diagnostics dialog is only shown if the
        ' reader answered.
        If Not readerOn(True) Then
            ' The port may be open although the reader did not answer.
            readerOff()
            Exit Sub
        End If

        ' Cleared while the dialog uses the reader, so tag events in that time are not shown in
        ' this form.
        modeReader = False

        Dim myForm As New FormDiagnostics
        Call myForm.ShowDialog()
        myForm = Nothing
        readerOff()


        modeReader = True

        updateControls()
    End Sub


    Private Sub configureReader()
        stopAllreadings()
        modeReader = False

        ' readerOff below runs even when the reader did not answer, so the port is never left open
        ' after this method.
        If readerOn(True) Then
            Dim form As Form
            form = New FormConfig()
            form.ShowDialog()
            form = Nothing
        End If
        readerOff()


        modeReader = True
        updateControls()
    End Sub

    Private Sub remoteConnection()
        stopAllreadings()

        modeReader = False

        ' The remote connection dialog opens only if the reader answered the version query; the
        ' port is closed afterwards either way.
        If readerOn(True) Then


            Dim form As Form
            form = New FormRemoteConnection()
            form.ShowDialog()
            form = Nothing
        End If

        readerOff()
        modeReader = True
        updateControls()
    End Sub

    Private Sub MenuItemConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        configureReader()
    End Sub

    Private Function makeLogFileName() As String
        Dim strThisPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' The file sits next to the executable, named protocol_ followed by
        ' day_month_year_hour_minute_second, so two runs in the same second would share a file.
        Return strThisPath + "\protocol_" + Now().ToString("dd_MM_yyyy_HH_mm_ss") + ".txt"
    End Function

    Private Sub showFormAdvancedTags()
        stopAllreadings()

        modeReader = False

        Dim form As New FormAdvanced
        form.ShowDialog()
        ' The reader is closed after the advanced dialog closes, whatever state that dialog left
        ' the port in.
        readerOff()

        modeReader = True
        updateControls()

    End Sub

    ''' <summary>
    ''' Appends one line per read, "tag,time" in the formatted display layout. With doubleFilter a
    ''' tag equal to the last one written is skipped, so a tag held at the reader logs once until a
    ''' different tag is read.
    ''' </summary>
    Private Sub writeTagToLogfile(ByVal strTag As String, ByVal formatieren As Boolean, Optional ByVal doubleFilter As Boolean = True)
        Dim strFinal As String = formatTagString(strTag, formatieren)
        If doubleFilter Then
            If strFinal = strLastTagNumber Then Exit Sub
        End If


        Try
            With New StreamWriter(strLogfileName, True)
                .Write(String.Format("{0},{1}{2}", strFinal, Now, vbCrLf))
                .Close()
            End With
            ' Updated only after a successful write, so after a failed write the same tag is tried
            ' again on its next read.
            strLastTagNumber = strFinal
        Catch ex As Exception
            MsgBox("could not write logfile:" + vbCrLf + ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' setDisplayMode ends in updateControls, so the buttons show the stopped state after this.
    ''' </summary>
    Private Sub stopAllreadings()
        readerOff()
        setDisplayMode()
    End Sub

    Private Sub MenuItemAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAbout.Click
        stopAllreadings()

        Dim myForm As New FormAbout
        myForm.ShowDialog()
        myForm = Nothing
    End Sub

    Private Sub MenuItemSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSettings.Click
        stopAllreadings()

        Dim myForm As New FormSettings

        Try
            ' The dialog starts from the current settings; only an OK result copies its values
            ' back and saves them, so Cancel leaves everything unchanged.
            myForm.TagDisplayFormat = tagDisplayFormat
            myForm.WavFilename = readBeepWavFilename
            myForm.BeepOnRead = beepOnRead
            myForm.LogReads = logReads
            myForm.ShowWarnings = showWarnings

            If myForm.ShowDialog = DialogResult.OK Then
                tagDisplayFormat = myForm.TagDisplayFormat
                readBeepWavFilename = myForm.WavFilename
                beepOnRead = myForm.BeepOnRead
                logReads = myForm.LogReads
                showWarnings = myForm.ShowWarnings

                saveIniSettings()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        myForm = Nothing

    End Sub

#End Region

#Region "Run / Stop reading tags"
    Private Sub startRead()
        ' Results of the previous read are hidden first, and Refresh repaints before the port is
        ' opened, which can take a moment.
        show_ICAR_warnings(False)

        Timer_read_taglist.Enabled = False

        TextBoxTagnumber.Visible = False
        ProgressBarSingleRead.Visible = False
        TimerProgress.Enabled = False
        Me.Refresh()

        ' No version query here; an already open port is reused, so in permanent mode a new read
        ' needs no reopening.
        readerOn()


        If air.PortOpen Then


            Select Case displayMode
                Case displayModeValues.TAGLIST

                    ListView1.Enabled = True
                    ' In tag list mode this timer acts as an idle timeout: each tag restarts it,
                    ' and when it ticks reading stops.
                    Timer_read_taglist.Enabled = True

                Case displayModeValues.SINGLEREAD
                    ' In permanent mode no progress bar or timeout is shown, so reading continues
                    ' until the box is cleared.
                    If air.PortOpen And Not CheckBoxReadPermanent.Checked Then
                        TextBoxTagnumber.Text = "reading..."
                        TextBoxTagnumber.Visible = True
                        ProgressBarSingleRead.Value = 0
                        ProgressBarSingleRead.Visible = True
                        TimerProgress.Enabled = True
                    End If
            End Select
        End If

        updateControls()
    End Sub

    ''' <summary>
    ''' With einschaltenErlaubt False a call can only stop reading. The button is disabled while
    ''' toggling so a second tap cannot start another toggle, and focus returns to it afterwards.
    ''' </summary>
    Private Sub readButtonToggle(Optional ByVal einschaltenErlaubt As Boolean = True)
        If displayMode <> displayModeValues.TAGLIST Then Exit Sub

        ButtonReadLF.Enabled = False
        If air.PortOpen Then
            readerOff()
        Else
            If einschaltenErlaubt Then
                startRead()
            End If
        End If
        ' sind evt. unterschiedlich
        updateControls()
        ButtonReadLF.Enabled = True
        ButtonReadLF.Focus()
    End Sub

    Private Sub ButtonReadLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReadLF.Click
        readButtonToggle(True)
    End Sub

#End Region


    ''' <summary>
    ''' Redraws the read buttons, list and progress from air.PortOpen. When the port is closed it
    ''' also clears the permanent check box, which raises CheckStateChanged and reaches this method
    ''' once more through readerOff_singleReader before finishing.
    ''' </summary>
    Private Sub updateControls()
        If bClosing Then Exit Sub

        If air.PortOpen Then
            With ButtonReadLF
                .BackColor = Color.Red
                .Text = "STOP read"
            End With
            ListView1.BackColor = SystemColors.Window
            ButtonTagnumber.BackColor = SystemColors.Window

            ButtonReadSingle.Enabled = False
        Else
            With ButtonReadLF
                .BackColor = SystemColors.Control
                .Text = "START read"
            End With

            ListView1.BackColor = SystemColors.Control
            ButtonTagnumber.BackColor = SystemColors.Control

            ButtonReadSingle.Enabled = True
            CheckBoxReadPermanent.Checked = False

            TimerProgress.Enabled = False
            ProgressBarSingleRead.Visible = False

            Select Case displayMode
                Case displayModeValues.SINGLEREAD
                    ButtonReadSingle.Focus()
            End Select

        End If

        ' Permanent reading keeps the single-read button off even when the port branch above
        ' enabled it.
        If CheckBoxReadPermanent.Checked Then
            ButtonReadSingle.Enabled = False
        End If
    End Sub

#Region "Timer"

    ''' <summary>
    ''' With startIt False the timer is only restarted if it is already running, so the hide
    ''' countdown is extended but never started.
    ''' </summary>
    Private Sub timer_hide_tagnumber_retrigger(ByVal startIt As Boolean)
        If startIt Then
            TimerHideTextBoxTagnumber.Enabled = True
        End If
        If Not TimerHideTextBoxTagnumber.Enabled Then
            Exit Sub  ' no time-monitoring is active 
        End If

        ' retrigger
        With TimerHideTextBoxTagnumber
            ' Switching Enabled off and on starts the interval again from zero.
            .Enabled = False
            .Enabled = True
        End With

    End Sub

    Private Sub timer_read_taglist_retrigger()
        If Not Timer_read_taglist.Enabled Then
            Exit Sub  ' no time-monitoring is active 
        End If

        ' retrigger
        With Timer_read_taglist
            .Enabled = False
            .Enabled = True
        End With
    End Sub
    Private Sub timer_read_taglist_disable()
        With Timer_read_taglist
            .Enabled = False
        End With
    End Sub
    ''' <summary>
    ''' Reached only when no tag restarted the timer for a whole interval, so reading stops by
    ''' itself when tags stop coming.
    ''' </summary>
    Private Sub Timer_read_taglist_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_read_taglist.Tick
        readerOff()
        updateControls()
    End Sub
#End Region 'Timer

#Region "Clear"
    Private Sub clearTaglist()
        ListView1.Items.Clear()
        showTagCounter()

        ' The button under the list also shows the last tag, so it is cleared with the list.
        ButtonTagnumber.Text = ""  ' hack 17. 03.2006
    End Sub

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        clearTaglist()
    End Sub
#End Region 'Clear

    Private Sub MenuItemAdvancedTags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAdvancedTags.Click
        showFormAdvancedTags()
    End Sub

    Private Sub MenuItemConfigReader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemConfigReader.Click
        configureReader()
    End Sub

    Private Sub test_air300_regSettings()
        MsgBox(IIf(air.REG_check_registry_entries_AIR300() <> 0, "air300 settings NOT found or not complete", "air300 settings ok"))
    End Sub

    Private Sub set_air300_regSettings()
        Dim bResult As Boolean = air.REG_create_registry_entries_AIR300()
        MsgBox(IIf(bResult, "air300 settings created", "failed to create air300 settings"))
    End Sub

    Private Sub MenuItemTestAir300RegSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemTestAir300RegSettings.Click
        test_air300_regSettings()
    End Sub

    Private Sub MenuItemSetAIR300RegSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSetAIR300RegSettings.Click
        set_air300_regSettings()
        air.REG_create_registry_entries(1234)
    End Sub

    ''' <summary>
    ''' Keeps ButtonTagnumber as wide as the list and directly below it after every resize.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        With ButtonTagnumber
            .Width = ListView1.Width
            .Left = ListView1.Left
            .Top = ListView1.Top + ListView1.Height
        End With

    End Sub

    ''' <summary>
    ''' The label is moved 3 pixels right and 4 down from the button with the same size, to act as
    ''' its shadow.
    ''' </summary>
    Private Sub placeShadowButton(ByVal myButton As Button, ByVal shadowLabel As Label, ByVal Left As Integer, ByVal Top As Integer)
        With myButton
            .Left = Left
            .Top = Top
        End With

        With shadowLabel
            .Size = myButton.Size
            .Left = myButton.Left + 3
            .Top = myButton.Top + 4
        End With

    End Sub

    Private Sub showShadowButton(ByVal myButton As Button, ByVal shadowLabel As Label, ByVal visible As Boolean)
        myButton.Visible = visible
        shadowLabel.Visible = visible

        If visible Then
            ' The label is brought forward first so the button ends up above its shadow.
            shadowLabel.BringToFront()
            myButton.BringToFront()
        End If
    End Sub

    Private Sub ButtonNoAnimalTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNoAnimalTag.Click
        show_no_animal_tag_warning(False)
    End Sub

    Private Sub ButtonInvalidCountryCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInvalidCountryCode.Click
        show_country_code_warning(False)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedIndices.Count < 1 Then Exit Sub

        ' The button shows the formatted text of the first selected row, not the raw key kept in
        ' Tag.
        ButtonTagnumber.Text = ListView1.Items.Item(ListView1.SelectedIndices(0)).Text

    End Sub

    Private Sub ButtonReadSingle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReadSingle.Click
        startRead()
    End Sub

    Private Sub setDisplayMode()
        Select Case displayMode
            Case displayModeValues.TAGLIST
                PanelTaglist.Visible = True
                PanelSingleRead.Visible = False

                ' In tag list mode the no-animal warning is centred over the list, 5 pixels above
                ' its bottom edge; with a list at 0 and 240 wide and a 200 wide button it starts
                ' at 20. The country warning is stacked 5 pixels above it.
                placeShadowButton(ButtonNoAnimalTag, LabelNoAnimalTag, ListView1.Left + (ListView1.Width - ButtonNoAnimalTag.Width) / 2, PanelTaglist.Top + ListView1.Top + ListView1.Height - ButtonNoAnimalTag.Height - 5)
                placeShadowButton(ButtonInvalidCountryCode, LabelInvalidCountryCode, ButtonNoAnimalTag.Left, ButtonNoAnimalTag.Top - ButtonInvalidCountryCode.Height - 5)

                MenuItemViewTaglist.Checked = True
                MenuItemViewSingleRead.Checked = False

            Case displayModeValues.SINGLEREAD
                TextBoxTagnumber.Visible = False
                PanelSingleRead.Visible = True
                PanelTaglist.Visible = False

                ' In single-read mode the warnings are placed below the tag text box, the country
                ' warning 5 pixels under the no-animal one.
                placeShadowButton(ButtonNoAnimalTag, LabelNoAnimalTag, ButtonReadSingle.Left - (ButtonNoAnimalTag.Width - TextBoxTagnumber.Width) / 2, PanelSingleRead.Top + TextBoxTagnumber.Top + TextBoxTagnumber.Height + 5)
                placeShadowButton(ButtonInvalidCountryCode, LabelInvalidCountryCode, ButtonNoAnimalTag.Left, ButtonNoAnimalTag.Top + ButtonNoAnimalTag.Height + 5)


                MenuItemViewTaglist.Checked = False
                MenuItemViewSingleRead.Checked = True

        End Select
        updateControls()
    End Sub

    Private Sub CheckBoxReadPermanent_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxReadPermanent.CheckStateChanged
        ' Checking the box starts reading only if the port is closed; clearing it stops reading
        ' through readerOff_singleReader.
        If CheckBoxReadPermanent.Checked Then
            If air.PortOpen = False Then
                startRead()
            End If

        Else
            readerOff_singleReader()
        End If
        updateControls()
    End Sub

    Private Sub TimerProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerProgress.Tick
        ' with each tick increase progress
        If ProgressBarSingleRead.Value < ProgressBarSingleRead.Maximum Then
            ProgressBarSingleRead.Value += 1
        Else
            ' no transponder was read in 10 sec
            timer_hide_tagnumber_retrigger(True)
            TextBoxTagnumber.Text = "no transponder"
            readerOff_singleReader()
            updateControls()
        End If
    End Sub

    Private Sub TimerHideTextBoxTagnumber_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerHideTextBoxTagnumber.Tick
        ' Works as a one-shot: it turns itself off so the text box is hidden only once per start.
        TimerHideTextBoxTagnumber.Enabled = False
        ' hide Textbox tagnumber
        TextBoxTagnumber.Visible = False
        show_ICAR_warnings(False)
    End Sub

    Private Sub MenuItemViewTaglist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewTaglist.Click
        ' Reading stops and permanent mode is cleared before switching, so the new mode starts
        ' idle, and the choice is saved at once.
        readerOff()
        CheckBoxReadPermanent.Checked = False
        displayMode = displayModeValues.TAGLIST
        setDisplayMode()

        saveIniSettings()
    End Sub

    Private Sub MenuItemViewSingleRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewSingleRead.Click
        readerOff()
        CheckBoxReadPermanent.Checked = False
        displayMode = displayModeValues.SINGLEREAD
        setDisplayMode()

        saveIniSettings()
    End Sub


    ''' <summary>
    ''' Tag strings 26 characters long are replaced by their hex form and marked for formatting;
    ''' others are shown and logged unchanged.
    ''' </summary>
    Private Sub showTag(ByVal taginfo As Agrident.RFIDReader.TAGINFOPTYPE)
        Dim strTag As String = taginfo.TagNumberString
        Dim strTagType As String = tagType2String(taginfo.TagType)
        Dim formatieren As Boolean = False

        Dim iLen As Integer = strTag.Length

        Select Case iLen

            Case 26
                formatieren = True  ' hex code aufsplitten
                strTag = taginfo.TagNumberString_udf("%HEX%")

        End Select

        Select Case displayMode
            Case displayModeValues.SINGLEREAD
                TextBoxTagnumber.Text = formatTagString(strTag, formatieren)

                ' The bracketed type line is left out when TagType is 127.
                If taginfo.TagType <> 127 Then
                    With TextBoxTagnumber
                        .Text &= String.Format("{0}[{1}]", vbCrLf, strTagType)
                    End With
                End If

                With TextBoxTagnumber
                    ' Animal flag values other than 0 and 1 add no text.
                    Select Case taginfo.AnimalFlag
                        Case 1
                            .Text &= "(ANIMAL)"
                        Case 0
                            .Text &= "(no animal)"
                    End Select
                End With

                TextBoxTagnumber.Visible = True
                ' In single-read mode each shown tag ends the read unless permanent mode is on;
                ' the hide timer then clears the text later.
                readerOff_singleReader()
                timer_hide_tagnumber_retrigger(True)
            Case displayModeValues.TAGLIST
                addTagToListView(strTag, strTagType, formatieren)
                ' Each tag in list mode restarts the idle timer that ends reading.
                timer_read_taglist_retrigger()
        End Select

        ' CBool makes any nonzero animal flag count as set for the warning.
        show_ICAR_warnings(True, CBool(taginfo.AnimalFlag), taginfo.CountryCode)

        If logReads Then
            ' The raw tag is passed and writeTagToLogfile formats it, so the log follows the same
            ' display layout as the screen.
            writeTagToLogfile(strTag, formatieren)
        End If

    End Sub


#Region "TAGDATA RECEIVED"
    ' Assign the Tagdata Received sub to an event
    ' You can do this in the object declaration (events, on event) or
    ' from the TYPE DECLARATIONS section with the AddHandler statement

    Private bInTagHandler As Boolean
    ''' <summary>
    ''' Tags are dropped when the port is closed, during a version query, or while a dialog owns the
    ''' reader.
    ''' </summary>
    Private Sub myTagdataReceivedHandler(ByVal taginfo As Agrident.RFIDReader.TAGINFOPTYPE)

        If Not air.PortOpen Then Exit Sub
        If bIgnoreTags Then Exit Sub
        If Not modeReader Then Exit Sub

        ' A call that arrives while an earlier one is still running, such as one dispatched during
        ' myDoEvents, returns at once, so that tag is dropped rather than shown twice.
        If bInTagHandler Then Exit Sub
        bInTagHandler = True


        tagBeep()

        showTag(taginfo)

        myDoEvents()

        bInTagHandler = False
    End Sub


    Private Sub air_TagdataReceived(ByVal tagInfo As Agrident.RFIDReader.TAGINFOPTYPE) Handles air.TagdataReceived

        ' BeginInvoke posts the handler to the form's UI thread and returns without waiting, so
        ' all control updates in showTag happen on the thread that owns the controls, whatever
        ' thread raised the event.
        Me.BeginInvoke(New Agrident.RFIDReader.TagdataReceivedEventHandler(AddressOf myTagdataReceivedHandler), New Object() {tagInfo})

    End Sub
#End Region


End Class
