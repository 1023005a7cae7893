' Stand-in for the reader's driver library (Agrident.RFIDReader) and for the reader device behind
' it, neither of which can be had here. It keeps only the members that Air300Demo calls.
' The reader's serial port is a text file named by PortName: while the port is open, each line
' appended to it, "<TagType> <16 hex digits>", is a transponder coming into the field, and the
' transponder on the file's last line is the one that advanced tag commands talk to.

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.Win32

Public Class RFIDReader

#Region " Types and events "

    ''' <summary>
    ''' One transponder read, as handed on by TagdataReceived.
    ''' </summary>
    Public Structure TAGINFOPTYPE
        Public TagNumberString As String
        Public TagType As Byte
        Public AnimalFlag As Byte
        Public CountryCode As Integer
        Friend Hex As String

        ''' <summary>
        ''' Gives format with %HEX% replaced by the tag's 16 hex digits.
        ''' </summary>
        Public Function TagNumberString_udf(ByVal format As String) As String
            Return format.Replace("%HEX%", Hex)
        End Function
    End Structure

    Public Event TagdataReceived(ByVal taginfo As TAGINFOPTYPE)
    Public Event MsgReceived()

#End Region

#Region " Fields "

    Private Const CFG_OUTPUTFORMAT As Byte = 50
    Private Const CFG_TAGTYPES As Byte = 51
    Private Const CFG_SYNCMODE As Byte = 66
    Private Const OUTPUT_BYTE_STRUCTURE As Byte = 2
    Private Const TAGTYPES_FDX_HDX As Byte = 2 Or 4
    Private Const MSG_RESET_ALL As Byte = 24
    Private Const MSG_UANT As Byte = &H83
    Private Const ANTENNA_VOLTAGE As Integer = 5000
    Private Const SIGNAL_HZ As Double = 200

    Private Const USB_DRIVER_KEY As String = "Drivers\USB\ClientDrivers\AGRIDENT_CDC"
    Private Const USB_CLIENT_KEY As String = "Drivers\USB\LoadClients\7438_{0}\Default\Default\AGRIDENT_CDC"
    Private Const AIR300_PRODUCT_ID As Integer = 8661
    Private Const ABR200_PRODUCT_ID As Integer = 8660

    Public PortName As String = "COM1"
    Public PowerSupply As Boolean

    Private ReadOnly m_lock As New Object
    Private m_portOpen As Boolean
    Private m_generation As Integer
    Private m_readPos As Long
    Private m_readCount As Integer
    Private m_msgId As Byte
    Private m_msgBytes() As Byte = New Byte() {}
    Private ReadOnly m_cfg As New Dictionary(Of Byte, Byte)
    ''' <summary>
    ''' Each tag's memory by its UID: 16 blocks of 4 bytes.
    ''' </summary>
    Private ReadOnly m_tagMemory As New Dictionary(Of String, Byte())
    Private ReadOnly m_lockedBlocks As New HashSet(Of String)

#End Region

    Public Sub New()
        resetCfg()
    End Sub

#Region " Port and tags "

    ''' <summary>
    ''' Opening needs the port file; lines already in it are not reported.
    ''' </summary>
    Public Property PortOpen() As Boolean
        Get
            Return m_portOpen
        End Get
        Set(ByVal value As Boolean)
            SyncLock m_lock
                If value = m_portOpen Then Return
                If value Then
                    If Not File.Exists(PortName) Then Return
                    m_readPos = New FileInfo(PortName).Length
                    m_portOpen = True
                    m_generation += 1
                    Dim generation As Integer = m_generation
                    Dim poller As New Thread(Sub() pollPort(generation))
                    poller.IsBackground = True
                    poller.Start()
                Else
                    m_portOpen = False
                End If
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Drops the lines that have not been reported yet.
    ''' </summary>
    Public Sub Clear()
        SyncLock m_lock
            If m_portOpen Then readNewLines()
        End SyncLock
    End Sub

    Private Sub pollPort(ByVal generation As Integer)
        Do
            Thread.Sleep(50)
            Dim lines() As String
            SyncLock m_lock
                If Not m_portOpen OrElse generation <> m_generation Then Return
                lines = readNewLines()
            End SyncLock
            For Each line As String In lines
                Dim tag As New TAGINFOPTYPE
                If Not parseTag(line, tag) OrElse Not m_portOpen Then Continue For
                m_readCount += 1
                tag.TagNumberString = tag.Hex
                If m_cfg(CFG_OUTPUTFORMAT) = OUTPUT_BYTE_STRUCTURE Then
                    tag.TagNumberString &= tag.TagType.ToString("X2") & m_readCount.ToString("X8")
                End If
                RaiseEvent TagdataReceived(tag)
            Next
        Loop
    End Sub

    ''' <summary>
    ''' The complete lines appended since the last call; a line still being written waits.
    ''' </summary>
    Private Function readNewLines() As String()
        Try
            Using fs As New FileStream(PortName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                If fs.Length < m_readPos Then m_readPos = fs.Length
                fs.Position = m_readPos
                Dim buffer(CInt(fs.Length - m_readPos) - 1) As Byte
                Dim text As String = Encoding.ASCII.GetString(buffer, 0, fs.Read(buffer, 0, buffer.Length))
                Dim last As Integer = text.LastIndexOf(vbLf)
                m_readPos += last + 1
                Return text.Substring(0, last + 1).Split(New String() {vbLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
        Catch ex As IOException
            Return New String() {}
        End Try
    End Function

    ''' <summary>
    ''' Reads "&lt;TagType&gt; &lt;16 hex digits&gt;": the top bit of the code is the animal flag,
    ''' bits 38 to 47 the country code.
    ''' </summary>
    Private Function parseTag(ByVal line As String, ByRef tag As TAGINFOPTYPE) As Boolean
        Dim m As Match = Regex.Match(line, "^\s*(\d{1,3})\s+([0-9A-Fa-f]{16})\s*$")
        If Not m.Success OrElse CInt(m.Groups(1).Value) > 255 Then Return False
        tag.Hex = m.Groups(2).Value.ToUpper()
        Dim code As UInt64 = UInt64.Parse(tag.Hex, Globalization.NumberStyles.HexNumber)
        tag.TagType = CByte(m.Groups(1).Value)
        tag.AnimalFlag = CByte(code >> 63)
        tag.CountryCode = CInt((code >> 38) And &H3FFUL)
        Return True
    End Function

#End Region

#Region " Commands "

    Public Function GetVersion(ByRef version As String) As Boolean
        If Not m_portOpen Then Return False
        version = "reader stand-in " & AssemblyVersion()
        Return True
    End Function

    Public Function GetSNR(ByRef snr As String) As Boolean
        If Not m_portOpen Then Return False
        snr = "00000001"
        Return True
    End Function

    Public Function GetCfg(ByVal id As Byte, ByRef value As Byte) As Boolean
        If Not m_portOpen OrElse Not m_cfg.ContainsKey(id) Then Return False
        value = m_cfg(id)
        Return True
    End Function

    ''' <summary>
    ''' The stand-in keeps a setting for the run, whatever save says.
    ''' </summary>
    Public Function SetCfg(ByVal id As Byte, ByVal value As Byte, ByVal save As Boolean) As Boolean
        If Not m_portOpen OrElse Not m_cfg.ContainsKey(id) Then Return False
        m_cfg(id) = value
        Return True
    End Function

    ''' <summary>
    ''' Knows one message, {24}: back to the factory settings.
    ''' </summary>
    Public Function GetMsg(ByVal msg() As Byte) As Boolean
        If Not m_portOpen OrElse msg.Length <> 1 OrElse msg(0) <> MSG_RESET_ALL Then Return False
        resetCfg()
        Return True
    End Function

    Private Sub resetCfg()
        m_cfg(CFG_OUTPUTFORMAT) = OUTPUT_BYTE_STRUCTURE
        m_cfg(CFG_TAGTYPES) = TAGTYPES_FDX_HDX
        m_cfg(CFG_SYNCMODE) = 0
    End Sub

    Public ReadOnly Property MsgId() As Byte
        Get
            Return m_msgId
        End Get
    End Property

    Public ReadOnly Property MsgBytes() As Byte()
        Get
            Return m_msgBytes
        End Get
    End Property

    ''' <summary>
    ''' Answers &amp;H83 with the antenna voltage, high byte first, and &amp;HA0, &amp;HA1 and
    ''' &amp;HA3 {cmd, delay high, delay low, zoom} with 512 samples of the test signal.
    ''' </summary>
    Public Sub SendMsg(ByVal msg() As Byte)
        If Not m_portOpen OrElse msg.Length < 1 Then Return
        Select Case msg(0)
            Case MSG_UANT
                m_msgBytes = New Byte() {CByte(ANTENNA_VOLTAGE >> 8), CByte(ANTENNA_VOLTAGE And &HFF)}
            Case &HA0, &HA1, &HA3
                If msg.Length < 4 Then Return
                m_msgBytes = testSignal(msg(0), msg(1) * 256 + msg(2), msg(3))
            Case Else
                Return
        End Select
        m_msgId = msg(0)
        RaiseEvent MsgReceived()
    End Sub

    ''' <summary>
    ''' A sine of SIGNAL_HZ sampled at 134.2 / (1 + zoom) kHz from the delay (in microseconds) on,
    ''' around 63 for HDX and 128 otherwise.
    ''' </summary>
    Private Function testSignal(ByVal cmd As Byte, ByVal delay As Integer, ByVal zoom As Integer) As Byte()
        Dim samples(511) As Byte
        Dim center As Double = If(cmd = &HA3, 63, 128)
        Dim sampleRate As Double = 134200.0 / (1 + zoom)
        For i As Integer = 0 To 511
            Dim t As Double = delay / 1000000.0 + i / sampleRate
            samples(i) = CByte(center + center / 2 * Math.Sin(2 * Math.PI * SIGNAL_HZ * t))
        Next
        Return samples
    End Function

#End Region

#Region " Advanced tags "

    Public Function Adv_read_uid(ByVal cmd As Byte) As Byte()
        Dim uid As String = uidInField()
        If uid Is Nothing Then Return New Byte() {}
        Dim bytes(5) As Byte
        For i As Integer = 0 To 5
            bytes(i) = Convert.ToByte(uid.Substring(2 * i, 2), 16)
        Next
        Return bytes
    End Function

    Public Function Adv_read_data(ByVal cmd As Byte, ByVal block As Integer, ByVal count As Integer, ByVal uid() As Byte) As Byte()
        Dim memory() As Byte = memoryOf(uid)
        If memory Is Nothing OrElse block + count > 16 Then Return New Byte() {}
        Dim data(count * 4 - 1) As Byte
        Array.Copy(memory, block * 4, data, 0, data.Length)
        Return data
    End Function

    ''' <summary>
    ''' 0 once written; non-zero for a locked block or a tag that is not in the field.
    ''' </summary>
    Public Function Adv_write_block(ByVal cmd As Byte, ByVal block As Integer, ByVal uid() As Byte, ByVal data() As Byte) As Integer
        Dim memory() As Byte = memoryOf(uid)
        If memory Is Nothing OrElse block > 15 OrElse data.Length < 4 Then Return 1
        If m_lockedBlocks.Contains(uidKey(uid) & ":" & block) Then Return 2
        Array.Copy(data, 0, memory, block * 4, 4)
        Return 0
    End Function

    Public Function Adv_lock_block(ByVal cmd As Byte, ByVal block As Integer, ByVal uid() As Byte) As Integer
        If memoryOf(uid) Is Nothing OrElse block > 15 Then Return 1
        m_lockedBlocks.Add(uidKey(uid) & ":" & block)
        Return 0
    End Function

    ''' <summary>
    ''' The UID, as 12 hex digits, of the tag on the port file's last line; Nothing without one.
    ''' </summary>
    Private Function uidInField() As String
        If Not m_portOpen Then Return Nothing
        Try
            Dim lines() As String = File.ReadAllLines(PortName)
            Dim tag As New TAGINFOPTYPE
            If lines.Length = 0 OrElse Not parseTag(lines(lines.Length - 1), tag) Then Return Nothing
            Return tag.Hex.Substring(4)
        Catch ex As IOException
            Return Nothing
        End Try
    End Function

    Private Function uidKey(ByVal uid() As Byte) As String
        Return BitConverter.ToString(uid).Replace("-", "")
    End Function

    ''' <summary>
    ''' The memory of the tag with this UID, or Nothing where that tag is not in the field.
    ''' </summary>
    Private Function memoryOf(ByVal uid() As Byte) As Byte()
        Dim key As String = uidKey(uid)
        If key <> uidInField() Then Return Nothing
        If Not m_tagMemory.ContainsKey(key) Then m_tagMemory(key) = New Byte(63) {}
        Return m_tagMemory(key)
    End Function

#End Region

#Region " Registry, sound and version "

    ''' <summary>
    ''' 0 where the driver key and the AIR300's client key are there.
    ''' </summary>
    Public Function REG_check_registry_entries_AIR300() As Integer
        Return checkRegistryEntries(AIR300_PRODUCT_ID)
    End Function

    Public Function REG_check_registry_entries_module_ABR200() As Integer
        Return checkRegistryEntries(ABR200_PRODUCT_ID)
    End Function

    Public Function REG_create_registry_entries_AIR300() As Boolean
        Return REG_create_registry_entries(AIR300_PRODUCT_ID)
    End Function

    Public Function REG_create_registry_entries_module_ABR200() As Boolean
        Return REG_create_registry_entries(ABR200_PRODUCT_ID)
    End Function

    ''' <summary>
    ''' Writes the USB serial driver key and the client key of the device with this product id.
    ''' </summary>
    Public Function REG_create_registry_entries(ByVal productId As Integer) As Boolean
        Try
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(USB_DRIVER_KEY)
                key.SetValue("DeviceArrayIndex", 0)
                key.SetValue("Dll", "UsbSerial.dll")
                key.SetValue("Prefix", "COM")
            End Using
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(String.Format(USB_CLIENT_KEY, productId))
                key.SetValue("Dll", "UsbSerial.dll")
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function checkRegistryEntries(ByVal productId As Integer) As Integer
        For Each keyName As String In New String() {USB_DRIVER_KEY, String.Format(USB_CLIENT_KEY, productId)}
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyName)
                If key Is Nothing OrElse key.GetValue("Dll") Is Nothing Then Return 1
            End Using
        Next
        Return 0
    End Function

    ''' <summary>
    ''' There is no speaker here: the sound's name goes to standard error.
    ''' </summary>
    Public Sub PlaySound(ByVal name As String)
        Console.Error.WriteLine("PlaySound " & name)
    End Sub

    Public Function AssemblyVersion() As String
        Return GetType(RFIDReader).Assembly.GetName().Version.ToString()
    End Function

#End Region

End Class
