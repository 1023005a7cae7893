' Shows live diagnostics from the shared RFID reader. A timer sends one request per tick for the
' selected mode, and each reply is passed to the UI thread and drawn there. FDX, HDX and RSSI
' modes ask for a 512-byte sample block using the delay and zoom set on two trackbars, and plot it
' as a line over a grid with a time axis; RSSI mode also shows the peak and average in millivolts.
' UANT mode asks for a two-byte reading shown as text. Choosing a mode presets the trackbars, and
' their ValueChanged handlers copy the values into m_delay and m_zoom and refresh the labels and
' axis.
Option Strict On

Imports Agrident

Public Class FormDiagnostics

    Private Enum what_to_get
        get_fdx
        get_hdx
        get_uant
        get_rssi
    End Enum
    ''' <summary>
    ''' Each value is used twice: as the command byte sent by the send_request_* methods, and as the
    ''' reply MsgId that airHandler matches to pick a painter.
    ''' </summary>
    Private Enum MSG_ID
        ID_UANT = &H83
        ID_FDX = &HA0
        ID_RSSI = &HA1
        ID_HDX = &HA3
    End Enum
    ''' <summary>
    ''' Holds the settings last sent with a request and the most recent sample block, which
    ''' PictureBoxGraph_Paint reads on every repaint.
    ''' </summary>
    Private Structure airDataStruct
        Dim delay As Int32
        Dim zoom As Int32
        Dim byte512() As Byte
    End Structure

    Private WithEvents air As RFIDReader
    Private whatToGet As what_to_get
    Private airData As airDataStruct
    ''' <summary>
    ''' In milliseconds. These start values match the FDX preset in set_mode.
    ''' </summary>
    Private m_delay As Int32 = 10
    Private m_zoom As Int32 = 9
    Private sampleFrequency, sampleDuration As Double

    Private Sub FormDiagnostics_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        TimerPoll.Enabled = False
        ' Disabling the timer stops new requests. Clearing the WithEvents field detaches
        ' MsgReceived, and airHandler and paint_Uant return early once air is Nothing.
        air = Nothing
    End Sub

    ''' <summary>
    ''' The zoom trackbar is inverted, so moving it toward Maximum lowers m_zoom and raises the
    ''' sample frequency. TrackBarZoom_ValueChanged applies the same mapping in reverse.
    ''' </summary>
    Private Sub setTrackbarZoomValue(ByVal zoomValue As Int32)
        With TrackBarZoom
            .Value = .Maximum - zoomValue
        End With
    End Sub
    Private Sub init_form_controls()
        LabelUantValue.Text = ""
        ' Setting these values raises the trackbars' ValueChanged handlers, which copy them back
        ' into m_delay and m_zoom and call updateGUI.
        TrackBarDelay.Value = m_delay
        setTrackbarZoomValue(m_zoom)
        RadioButtonFDX.Checked = True
        RadioButtonFDX.Focus()
    End Sub
    Private Sub FormDiagnostics_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.F
                RadioButtonFDX.Focus()
            Case Keys.H
                RadioButtonHDX.Focus()
            Case Keys.R
                RadioButtonRSSI.Focus()
            Case Keys.U
                RadioButtonUANT.Focus()
            ' D and S match the access keys marked with & in the delay and sample-frequency labels
            ' built by updateGUI.
            Case Keys.D
                TrackBarDelay.Focus()
            Case Keys.S
                TrackBarZoom.Focus()
        End Select
    End Sub
    Private Sub FormDiagnostics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.air = modRfidReader.myRfidReader
        init_form_controls()
        updateGUI()
        ' The timer starts last, so the first request goes out with the mode and settings already
        ' set on the controls.
        TimerPoll.Enabled = True
    End Sub

    ''' <summary>
    ''' Each tick sends only one request. The reply arrives later through MsgReceived, so the mode
    ''' can change between request and reply.
    ''' </summary>
    Private Sub TimerPoll_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPoll.Tick
        Select Case whatToGet
            Case what_to_get.get_fdx
                send_request_FDX()
            Case what_to_get.get_hdx
                send_request_HDX()
            Case what_to_get.get_rssi
                send_request_RSSI()
            Case Else  ' what_to_get.get_uant
                send_request_uAnt()
        End Select
    End Sub

    Private Sub airHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' A call that arrives while an earlier one is still running is dropped, not queued. The
        ' Finally block clears the flag so that an exception cannot block later replies.
        Static alreadyHere As Boolean = False

        If IsNothing(air) Then Return
        If alreadyHere Then Return

        alreadyHere = True
        Try
            ' Dispatch uses the reply's MsgId rather than whatToGet, so a reply that was in flight
            ' when the mode changed is still drawn by the painter that matches its type.
            Select Case CType(air.MsgId, MSG_ID)
                Case MSG_ID.ID_UANT
                    paint_Uant()
                Case MSG_ID.ID_RSSI
                    paint_graph_rssi()
                Case MSG_ID.ID_FDX, MSG_ID.ID_HDX
                    paint_graph()
            End Select
        Finally
            alreadyHere = False
        End Try
    End Sub

    Private Sub air_MsgReceived() Handles air.MsgReceived

        ' BeginInvoke queues airHandler on the form's UI thread and returns at once, so all
        ' control updates happen on that thread.
        BeginInvoke(New EventHandler(AddressOf airHandler))

    End Sub
    Private Sub send_request_cmd_delay_zoom(ByVal cmd As Byte)
        ' The millisecond setting is multiplied by 1000 and sent as 16 bits, high byte first. For
        ' example, 10 ms gives 10000 = &H2710, which sends 39 then 16. Only the low 16 bits of the
        ' product are sent.
        airData.delay = m_delay * 1000
        airData.zoom = m_zoom
        Dim byte_h As Byte = CType(airData.delay >> 8 And &HFF, Byte)
        Dim byte_l As Byte = CType(airData.delay And &HFF, Byte)
        Dim byte_z As Byte = CType(m_zoom And &HFF, Byte)
        air.SendMsg(New Byte() {cmd, byte_h, byte_l, byte_z})

    End Sub
    Private Sub send_request_FDX()
        send_request_cmd_delay_zoom(CType(MSG_ID.ID_FDX, Byte))
    End Sub
    Private Sub send_request_RSSI()
        send_request_cmd_delay_zoom(CType(MSG_ID.ID_RSSI, Byte))
    End Sub
    Private Sub send_request_HDX()
        send_request_cmd_delay_zoom(CType(MSG_ID.ID_HDX, Byte))
    End Sub
    Private Sub send_request_uAnt()
        ' The voltage request is a single command byte, so the delay and zoom settings are not
        ' used in this mode.
        air.SendMsg(New Byte() {CType(MSG_ID.ID_UANT, Byte)})
    End Sub
    Private Sub paint_Uant()
        Dim byte_l, byte_h As Byte
        Dim msgBytes() As Byte
        Dim uant As Int32

        If IsNothing(air) Then Return

        msgBytes = air.MsgBytes
        If msgBytes.Length < 2 Then
            ' we got something but it is not what is expected
            Return
        End If
        byte_h = msgBytes(0)
        byte_l = msgBytes(1)
        ' Voltage is 16-bit big-endian.
        uant = 256 * byte_h + byte_l
        ' The digits appear one at a time with a 50 ms pause each, so a four-digit value blocks
        ' the UI thread for about 200 ms.
        put_label_caption(LabelUantValue, uant.ToString(), 50)
    End Sub
    Private Sub paint_xAxis()

        ' Example: zoom 9 gives 134.2 / 10 = 13.42, and 512 / 13.42 ≈ 38.15 ms across the graph.
        ' The HDX/RSSI preset of zoom 4 gives 26.84 and about 19.08 ms.
        sampleFrequency = 134.2 / (1 + m_zoom)
        sampleDuration = 512 / sampleFrequency    ' miliseconds
        PictureBoxXAxis.Invalidate()
    End Sub
    Private Sub paint_graph()

        ' The block is stored before the length check, and the repaint happens only when exactly
        ' 512 bytes arrived.
        airData.byte512 = air.MsgBytes

        If airData.byte512.Length <> 512 Then
            ' we got something but it is not what is expected
            Return
        End If
        PictureBoxGraph.Invalidate()

    End Sub
    Private Sub paint_graph_rssi()
        airData.byte512 = air.MsgBytes

        If airData.byte512.Length <> 512 Then
            ' we got something but it is not what is expected
            Return
        End If
        show_rssi_statistics()
        PictureBoxGraph.Invalidate()

    End Sub
    Private Sub show_rssi_statistics()
        Dim peak, avg As Int32

        avg = 0 : peak = 0
        ' Accumulating 512 bytes gives at most 512 × 255 = 130560, which fits easily in Int32.
        For Each smp As Byte In airData.byte512
            avg += smp
            If (smp > peak) Then
                peak = smp
            End If
        Next
        avg = CType(avg / airData.byte512.Length, Int32)
        ' Samples are scaled so that 256 steps span 3300 mV. An average byte of 128 becomes 3300 ×
        ' 128 / 256 = 1650 mV. The average is rounded to a whole byte value before scaling.
        avg = CType(3300 * avg / 256, Int32)
        peak = CType(3300 * peak / 256, Int32)
        LabelRssiStatistics.Text = String.Format("rssi peak: {0:D4} mV average: {1:D4} mV", peak, avg)
    End Sub
    Private Sub set_mode(ByVal what As what_to_get)
        Me.whatToGet = what
        ' The presets take effect through the trackbars' ValueChanged handlers. UANT mode leaves
        ' the trackbars unchanged, and updateGUI disables them in that mode.
        Select Case what

            Case what_to_get.get_fdx
                TrackBarDelay.Value = 10    ' miliseconds
                setTrackbarZoomValue(9)

            Case what_to_get.get_hdx, what_to_get.get_rssi
                TrackBarDelay.Value = 0     ' no delay
                setTrackbarZoomValue(4)
        End Select
        With Me.LabelRssiStatistics
            .Visible = (what = what_to_get.get_rssi)
            .Text = ""
        End With

        updateGUI()
    End Sub

    Private Sub RadioButtonFDX_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonFDX.CheckedChanged

        If RadioButtonFDX.Checked Then
            set_mode(what_to_get.get_fdx)
        End If
    End Sub

    Private Sub RadioButtonHDX_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonHDX.CheckedChanged

        If RadioButtonHDX.Checked Then
            set_mode(what_to_get.get_hdx)
        End If
    End Sub

    Private Sub RadioButtonRSSI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonRSSI.CheckedChanged

        If RadioButtonRSSI.Checked Then
            set_mode(what_to_get.get_rssi)
        End If
    End Sub

    Private Sub RadioButtonUANT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonUANT.CheckedChanged

        If RadioButtonUANT.Checked Then
            set_mode(what_to_get.get_uant)
        End If
    End Sub
    Private Sub put_label_caption(ByVal l As Label, ByVal caption As String, Optional ByVal delay As Int32 = 50)
        ' Refresh repaints the label after each added character, and Sleep pauses the calling
        ' thread for delay ms per character.
        l.Text = ""
        For i As Int32 = 0 To caption.Length - 1
            l.Text &= caption.Substring(i, 1)
            l.Refresh()
            Threading.Thread.Sleep(delay)   'ms
        Next i
    End Sub
    Private Sub updateGUI()
        ' Select Case True runs the first case whose expression is True, so only the UANT radio
        ' button selects the voltage layout and every other mode shows the graph.
        Select Case True
            Case RadioButtonUANT.Checked
                PanelGraph.Visible = False
                PanelUant.Visible = True

                PanelDelay.Enabled = False
                PanelZoom.Enabled = False
            Case Else
                PanelGraph.Visible = True
                PanelUant.Visible = False

                PanelDelay.Enabled = True
                PanelZoom.Enabled = True
        End Select

        LabelDelay.Text = String.Format("&Delay: {0} ms", m_delay)
        ' This uses the same formula as paint_xAxis, so the label and the axis always agree for
        ' the current m_zoom.
        LabelFrequency.Text = String.Format("F(&sample): {0:0.0} kHz", 134.2 / (1 + m_zoom))

        paint_xAxis()

    End Sub

    Private Sub drawGrid(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal width As Single)
        ' lijevo desno
        Dim pen As New Pen(Color.Red)
        Dim step_x, x As Double
        Dim horizontalLinesArray() As Int32

        x = width / 4
        For i As Int32 = 0 To 4
            step_x = i * x
            ' At i = 4 the line would fall at x = width, which is one pixel outside the drawable
            ' area, so it is moved to width - 1.
            If step_x >= width Then
                step_x = width - 1
            End If
            e.Graphics.DrawLine(pen, CType(step_x, Int32), 0, CType(step_x, Int32), e.ClipRectangle.Height)
        Next i
        '
        ' Grid 3.3 / 32 in millivolts
        '
        step_x = (e.ClipRectangle.Height / 3.3)
        ReDim horizontalLinesArray(4)
        horizontalLinesArray(0) = e.ClipRectangle.Height - 1
        horizontalLinesArray(1) = CType(e.ClipRectangle.Height - 1.0 * step_x, Int32)
        horizontalLinesArray(2) = CType(e.ClipRectangle.Height - 2.0 * step_x, Int32)
        horizontalLinesArray(3) = CType(e.ClipRectangle.Height - 3.0 * step_x, Int32)
        horizontalLinesArray(4) = 0
        For i As Int32 = 0 To horizontalLinesArray.GetUpperBound(0)
            e.Graphics.DrawLine(pen, 0, horizontalLinesArray(i), CType(width, Int32), horizontalLinesArray(i))
        Next i
        pen.Dispose()

    End Sub
    Private Sub PictureBoxGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBoxGraph.Paint

        Dim y1, y2 As Int32
        Dim ui, vi As Double
        Dim pen As Pen
        Dim uBound As Int32
        Dim rectangle As Rectangle

        drawGrid(e, Me.PictureBoxGraph.Width)

        If airData.byte512 Is Nothing Then Return

        uBound = airData.byte512.GetUpperBound(0)
        ' With 512 samples, uBound is 511. The loop draws 511 segments, and the last one ends at x
        ' = Width.
        ui = Me.PictureBoxGraph.Width / uBound
        rectangle = e.ClipRectangle
        vi = rectangle.Height / 256
        pen = New Pen(System.Drawing.SystemColors.WindowText)
        For i As Int32 = 0 To uBound - 1
            If Me.whatToGet = what_to_get.get_hdx Then

                rectangle = e.ClipRectangle
                ' HDX samples are mapped onto a 33-unit vertical scale: y = (b - 63) × 33 / 64 +
                ' 13, then multiplied by Height / 33. For example, b = 63 lands 13/33 of the
                ' height down from the top.
                vi = rectangle.Height / 33

                y1 = airData.byte512(i)
                y2 = airData.byte512(i + 1)
                y1 -= 63 : y2 -= 63     ' center graph around zero line
                y1 = CType((y1 * 33 / 64) + 13, Int32)
                y2 = CType((y2 * 33 / 64) + 13, Int32)
                e.Graphics.DrawLine(pen, CType(i * ui, Int32), CType(y1 * vi, Int32), CType((i + 1) * ui, Int32), CType(y2 * vi, Int32))

            Else
                rectangle = e.ClipRectangle
                ' Other modes plot Height - b × Height / 256, so byte 0 sits on the bottom edge
                ' and higher bytes are drawn higher up.
                e.Graphics.DrawLine(pen, CType(i * ui, Int32), CType(rectangle.Height - airData.byte512(i) * vi, Int32), CType((i + 1) * ui, Int32), CType(e.ClipRectangle.Height - airData.byte512(i + 1) * vi, Int32))
            End If
        Next
        pen.Dispose()
    End Sub

    Private Sub FormDiagnostics_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Dim zoom As Int32

        ' The layout scales in whole steps of screen height divided by 320. A 640-pixel screen
        ' gives 2, so the graph panel becomes 460 × 260 at offset (10, 10).
        zoom = CType(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 320, Int32)

        With PanelGraph
            .Top = 5 * zoom
            .Left = 5 * zoom
            .Width = 230 * zoom
            .Height = 130 * zoom
        End With
        With PictureBoxGraph
            .Top = 0
            .Left = 0
            .Width = PanelGraph.Width
            .Height = PanelGraph.Height - 20
        End With
        With PictureBoxXAxis
            ' The axis strip overlaps the graph by one pixel. Being 21 high, it ends exactly at
            ' the bottom of the panel, which lets the statistics label sit 3 pixels below the
            ' panel.
            .Top = PictureBoxGraph.Top + PictureBoxGraph.Height - 1
            .Left = 0
            .Width = PanelGraph.Width
            .Height = 21
        End With
        With LabelRssiStatistics
            .Width = PanelGraph.Width
            .Top = PanelGraph.Top + PictureBoxXAxis.Top + PictureBoxXAxis.Height + 3
            .Left = PanelGraph.Left
        End With
    End Sub

    Private Sub TrackBarDelay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarDelay.ValueChanged
        m_delay = Me.TrackBarDelay.Value
        updateGUI()
    End Sub

    Private Sub TrackBarZoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarZoom.ValueChanged
        With TrackBarZoom
            ' This undoes setTrackbarZoomValue, turning the trackbar position back into the zoom
            ' value sent with requests.
            m_zoom = .Maximum - .Value
        End With
        updateGUI()
    End Sub

    Private Sub PictureBoxXAxis_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBoxXAxis.Paint
        Dim vertex_array, text_vertex_x As Int32()
        Dim spaceX, i, zoom As Int32
        Dim font As Font
        Dim blackBrush As SolidBrush

        font = New Font("Arial", 8, FontStyle.Regular)
        blackBrush = New SolidBrush(Color.Black)
        zoom = CType(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 320, Int32)

        spaceX = CType(e.ClipRectangle.Width / 4, Int32)

        ReDim vertex_array(4)
        ReDim text_vertex_x(4)

        vertex_array(0) = m_delay
        text_vertex_x(0) = 0
        ' Ticks are placed at quarters of sampleDuration and offset by the delay. With delay 10
        ' and zoom 9, the labels are 10, 20, 29, 39 and 48.
        vertex_array(1) = CType(1.0 * (sampleDuration / 4.0) + m_delay, Int32)
        text_vertex_x(1) = 1 * spaceX - 12 * zoom
        vertex_array(2) = CType(2.0 * (sampleDuration / 4.0) + m_delay, Int32)
        text_vertex_x(2) = 2 * spaceX - 12 * zoom
        vertex_array(3) = CType(3.0 * (sampleDuration / 4.0) + m_delay, Int32)
        text_vertex_x(3) = 3 * spaceX - 12 * zoom
        vertex_array(4) = CType(4.0 * (sampleDuration / 4.0) + m_delay, Int32)
        text_vertex_x(4) = 4 * spaceX - 18 * zoom

        For i = 0 To vertex_array.GetUpperBound(0) - 1
            e.Graphics.DrawString(String.Format("{0} ms", vertex_array(i)), font, blackBrush, text_vertex_x(i), 0)
        Next
        ' After the loop, i equals 4, so this draws the last tick near the right edge without the
        ' " ms" suffix.
        e.Graphics.DrawString(String.Format("{0}", vertex_array(i)), font, blackBrush, text_vertex_x(i), 0)
        font.Dispose()
        blackBrush.Dispose()

    End Sub


End Class
