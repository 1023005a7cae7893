' Relays raw bytes between two serial ports: whatever arrives on the reader port is written to the
' remote port, and whatever arrives on the remote port is written back to the reader. On load the
' form reads the saved remote port name, takes the reader port name from myRfidReader, fills the
' combo box with the sorted system port names and starts a one-second display timer. If a saved
' name exists, an autoconnect timer performs one start. Starting closes both ports, pauses, and
' reopens both at 115200 baud, saving the remote name only on success. Escape, the close button
' and form closing all stop the display timer and close both ports.
Imports System.IO.Ports
Imports System.Threading

Public Class FormRemoteConnection
    Inherits System.Windows.Forms.Form

    ' ----------
    ' class data
    ' ----------
    Private m_errorText As String
    ''' <summary>
    ''' Loaded from settings, replaced by the combo selection, and reassigned to the remote port on
    ''' each start. An empty name disables Start and autoconnect.
    ''' </summary>
    Private m_remotePortName As String
    ''' <summary>
    ''' Cleared by the first autoconnect tick, so autoconnect happens at most once per form
    ''' instance.
    ''' </summary>
    Private m_autoStart As Boolean = True


    ' **************
    ' close ComPorts
    ' **************
    Private Sub closeReaderPort()
        ' Close failures are stored instead of raised, so the caller still goes on to close the
        ' other port.
        Try
            If SerialPortReader.IsOpen = False Then
                Exit Sub
            End If

            SerialPortReader.Close()
        Catch ex As System.Exception
            m_errorText = ex.Message
        End Try
    End Sub
    Private Sub closeRemotePort()
        Try
            If SerialPortRemote.IsOpen = False Then
                Exit Sub
            End If

            SerialPortRemote.Close()
        Catch ex As System.Exception
            m_errorText = ex.Message
        End Try
    End Sub

    ' *************
    ' closing event
    ' *************
    Private Sub FormRemoteConnection_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        TimerDisplay.Enabled = False
        closeRemotePort()
        closeReaderPort()
    End Sub
    ''' <summary>
    ''' Me.Close raises Closing, which runs the same cleanup again. On that second pass the IsOpen
    ''' checks make both close calls return early.
    ''' </summary>
    Private Sub closeMe()
        TimerDisplay.Enabled = False
        closeRemotePort()
        closeReaderPort()
        Me.Close()
    End Sub

    ' **********************
    ' show connection status
    ' **********************
    Private fontBold As New System.Drawing.Font("Tahoma", 10, System.Drawing.FontStyle.Bold)
    Private fontNotBold As New System.Drawing.Font("Tahoma", 10, System.Drawing.FontStyle.Regular)
    ''' <summary>
    ''' With pleaseWait a placeholder is shown. Otherwise both port names and open flags appear on
    ''' two lines, in bold only when both ports are open. For example, reader open and remote closed
    ''' gives regular font.
    ''' </summary>
    Private Sub showConnectionStatus(Optional ByVal pleaseWait As Boolean = False)
        Me.LabelConnectionStatus.Font = fontBold

        ' please wait
        If pleaseWait = True Then
            LabelConnectionStatus.Text = "please wait..."
        Else

            ' show status
            Dim isOpen As Boolean = (SerialPortReader.IsOpen = True) And (SerialPortRemote.IsOpen = True)
            LabelConnectionStatus.Text = String.Format("reader: [{0}][open={1}] {2}remote: [{3}][open={4}]", _
                                                       SerialPortReader.PortName, SerialPortReader.IsOpen, _
                                                       ControlChars.CrLf, _
                                                       SerialPortRemote.PortName, SerialPortRemote.IsOpen)
            If isOpen = False Then
                Me.LabelConnectionStatus.Font = fontNotBold
            End If
        End If
        ' Forces an immediate repaint, because the start sequence that follows blocks the UI
        ' thread.
        LabelConnectionStatus.Refresh()
    End Sub

    ' ********************************************
    ' start, stop remote connection, show errortext
    ' ********************************************
    Private Function startRemoteConnection() As Boolean
        Dim success As Boolean = False
        Try
            ' stop remote connection
            stopRemoteConnection()

            ' activate remote connection
            Thread.Sleep(1000)
            ' The reader's port name was set in initSerialPortNames. If the reader opens but the
            ' remote open throws, the reader stays open and the function returns False.
            Me.SerialPortReader.BaudRate = 115200
            SerialPortReader.Open()
            Me.SerialPortRemote.BaudRate = 115200
            SerialPortRemote.PortName = m_remotePortName
            SerialPortRemote.Open()
            success = True
            showStatus("connection activated")

        Catch ex As System.Exception
            ' Start failures go to a message box, not to m_errorText.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Return (success)
    End Function
    Private Sub stopRemoteConnection()
        Try
            closeRemotePort()
            closeReaderPort()
        Catch ex As System.Exception
            m_errorText = ex.Message
        End Try
        showStatus("")
    End Sub

    ' ************
    ' keyboard key
    ' ************
    Private Sub FormRemoteConnection_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape : closeMe()
        End Select
    End Sub

    ' *******************************
    ' setup serial port initial state
    ' *******************************
    Private Sub initSerialPortNames()
        ' Reads the port name from myRfidReader, then sets its PortOpen to False and PowerSupply
        ' to True.
        Me.SerialPortReader.PortName = myRfidReader.PortName

        myRfidReader.PortOpen = False
        myRfidReader.PowerSupply = True

        SerialPortRemote.PortName = m_remotePortName
    End Sub

    ' ********
    ' show gui
    ' ********
    Private Sub FormRemoteConnection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadRemoteConnectionSettings()
        initSerialPortNames()
        portsToCombo(Me.ComboBoxComPorts, m_remotePortName)
        updateGUI()

        ' initial gui
        showStatus("")
        showConnectionStatus()
        With TimerDisplay
            .Interval = 1000
            .Enabled = True
        End With

        ' autostart
        If m_remotePortName.Length > 0 Then
            TimerAutoconnect.Enabled = True
        End If
    End Sub

    ' *****************
    ' data from readers
    ' *****************
    Private Sub SerialPortReader_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPortReader.DataReceived
        Try
            ' get data
            Dim bytesToRead As Integer = SerialPortReader.BytesToRead
            If bytesToRead < 1 Then
                Exit Sub
            End If
            ' The buffer is sized to the pending count. For example, 5 bytes pending gives
            ' buff(4), which holds 5 elements.
            Dim buff(bytesToRead - 1) As Byte
            ' Read may return fewer bytes than were pending; only those are forwarded.
            bytesToRead = SerialPortReader.Read(buff, 0, bytesToRead)

            ' send data to remote
            If SerialPortRemote.IsOpen = True Then
                SerialPortRemote.Write(buff, 0, bytesToRead)
            End If
        Catch ex As Exception
            m_errorText = ex.Message
        End Try
    End Sub
    Private Sub SerialPortRemote_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPortRemote.DataReceived
        Try
            ' get data
            Dim bytesToRead As Integer = SerialPortRemote.BytesToRead
            If bytesToRead < 1 Then
                Exit Sub
            End If
            Dim buff(bytesToRead - 1) As Byte
            ' Only the count actually read is written to the reader.
            bytesToRead = SerialPortRemote.Read(buff, 0, bytesToRead)

            ' send data to readers
            If SerialPortReader.IsOpen = True Then
                SerialPortReader.Write(buff, 0, bytesToRead)
            End If
        Catch ex As Exception
            m_errorText = ex.Message
        End Try
    End Sub

    ' **********************
    ' display error messages
    ' **********************
    Private Sub TimerDisplay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDisplay.Tick
        ' Each tick shows the latest error and clears it, so a message stays visible for about one
        ' second. Several errors between ticks overwrite each other, leaving only the last. The
        ' tick also replaces any text set by showStatus.
        Me.LabelError.Text = m_errorText
        m_errorText = ""
    End Sub

    ' ************
    ' close button
    ' ************
    Private Sub ButtonCloseMe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCloseMe.Click
        closeMe()
    End Sub

    ' ************
    ' start button
    ' ************
    Private Sub buttonStartClick()
        ' Start stays disabled while the connection is being opened, which blocks re-entry. The
        ' same check stops autoconnect when no port name is set.
        If ButtonStart.Enabled = False Then
            Exit Sub
        End If
        showConnectionStatus(True)
        ButtonStart.Enabled = False
        ButtonStart.Refresh()
        If startRemoteConnection() = True Then
            ' The remote port name is saved only after both ports opened.
            Me.saveRemoteConnectionSettings()
        End If
        ButtonStart.Enabled = True

        showConnectionStatus()
    End Sub
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        buttonStartClick()
    End Sub

    ' ***********
    ' load combos
    ' ***********
    Private Sub portsToCombo(ByVal cb As ComboBox, _
                             ByVal defaultEintrag As String)
        Try
            ' check anz ports
            Dim portNames() As String = SerialPort.GetPortNames()
            ' With no ports found, the combo keeps its previous items and selection.
            If (portNames.Length < 1) Then
                Exit Sub
            End If

            ' fill into combobox
            Array.Sort(portNames)
            With cb.Items
                .Clear()
                For i As Integer = 0 To portNames.GetLength(0) - 1
                    .Add(portNames(i))
                    ' Setting SelectedIndex raises SelectedIndexChanged, which copies the combo
                    ' text back into m_remotePortName and updates the Start button.
                    If portNames(i) = defaultEintrag Then
                        cb.SelectedIndex = i
                    End If
                Next i
            End With
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' **********************
    ' new remote port requested
    ' **********************
    Private Sub ComboBoxComPorts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxComPorts.SelectedIndexChanged
        ' The new name takes effect only at the next start. Ports that are already open are not
        ' reopened.
        m_remotePortName = ComboBoxComPorts.Text
        updateGUI()
    End Sub

    ' **************************
    ' load remoteConnect Setting
    ' **************************
    Private Sub loadRemoteConnectionSettings()
        ' Returns the stored remote port name. Its length decides whether Start and autoconnect
        ' are enabled.
        m_remotePortName = [Global].Settings.GetString(SettingKeys.RemoteComPortName)
    End Sub
    Private Sub saveRemoteConnectionSettings()
        [Global].Settings.SetValue(SettingKeys.RemoteComPortName, m_remotePortName)
    End Sub

    ' *********
    ' show text
    ' *********
    Private Sub showStatus(ByVal s As String)
        ' Shares LabelError with error display, so the next TimerDisplay tick overwrites this
        ' text.
        LabelError.Text = s
    End Sub

    ' *****************
    ' update enable sts
    ' *****************
    Private Sub updateGUI()
        ' Start is enabled exactly when a remote port name is known.
        ButtonStart.Enabled = m_remotePortName.Length > 0
    End Sub

    ' ********
    ' autoinit
    ' ********
    Private Sub TimerAutoconnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAutoconnect.Tick
        ' The timer is disabled first, so its tick runs only once.
        TimerAutoconnect.Enabled = False

        ' manual usage
        If m_autoStart = False Then
            Exit Sub
        End If

        ' only once
        m_autoStart = False
        buttonStartClick()
    End Sub
End Class
