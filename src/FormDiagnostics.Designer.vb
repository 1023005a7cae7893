<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormDiagnostics
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBoxGraph = New System.Windows.Forms.PictureBox
        Me.TimerPoll = New System.Windows.Forms.Timer
        Me.PanelUant = New System.Windows.Forms.Panel
        Me.LabelUantValue = New System.Windows.Forms.Label
        Me.LabelUantCaption = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RadioButtonUANT = New System.Windows.Forms.RadioButton
        Me.RadioButtonRSSI = New System.Windows.Forms.RadioButton
        Me.RadioButtonHDX = New System.Windows.Forms.RadioButton
        Me.RadioButtonFDX = New System.Windows.Forms.RadioButton
        Me.PanelGraph = New System.Windows.Forms.Panel
        Me.PictureBoxXAxis = New System.Windows.Forms.PictureBox
        Me.PanelDelay = New System.Windows.Forms.Panel
        Me.LabelDelay = New System.Windows.Forms.Label
        Me.TrackBarDelay = New System.Windows.Forms.TrackBar
        Me.PanelZoom = New System.Windows.Forms.Panel
        Me.LabelFrequency = New System.Windows.Forms.Label
        Me.TrackBarZoom = New System.Windows.Forms.TrackBar
        Me.LabelRssiStatistics = New System.Windows.Forms.Label
        Me.PanelUant.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelGraph.SuspendLayout()
        Me.PanelDelay.SuspendLayout()
        Me.PanelZoom.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBoxGraph
        '
        Me.PictureBoxGraph.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBoxGraph.Location = New System.Drawing.Point(4, 3)
        Me.PictureBoxGraph.Name = "PictureBoxGraph"
        Me.PictureBoxGraph.Size = New System.Drawing.Size(218, 89)
        '
        'TimerPoll
        '
        Me.TimerPoll.Interval = 1000
        '
        'PanelUant
        '
        Me.PanelUant.BackColor = System.Drawing.SystemColors.Window
        Me.PanelUant.Controls.Add(Me.LabelUantValue)
        Me.PanelUant.Controls.Add(Me.LabelUantCaption)
        Me.PanelUant.Location = New System.Drawing.Point(6, 11)
        Me.PanelUant.Name = "PanelUant"
        Me.PanelUant.Size = New System.Drawing.Size(228, 128)
        '
        'LabelUantValue
        '
        Me.LabelUantValue.BackColor = System.Drawing.SystemColors.Window
        Me.LabelUantValue.Font = New System.Drawing.Font("Tahoma", 48.0!, System.Drawing.FontStyle.Regular)
        Me.LabelUantValue.Location = New System.Drawing.Point(8, 39)
        Me.LabelUantValue.Name = "LabelUantValue"
        Me.LabelUantValue.Size = New System.Drawing.Size(210, 78)
        Me.LabelUantValue.Text = "999"
        Me.LabelUantValue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelUantCaption
        '
        Me.LabelUantCaption.BackColor = System.Drawing.SystemColors.Window
        Me.LabelUantCaption.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.LabelUantCaption.Location = New System.Drawing.Point(10, 13)
        Me.LabelUantCaption.Name = "LabelUantCaption"
        Me.LabelUantCaption.Size = New System.Drawing.Size(107, 24)
        Me.LabelUantCaption.Text = "U ant"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.RadioButtonUANT)
        Me.Panel2.Controls.Add(Me.RadioButtonRSSI)
        Me.Panel2.Controls.Add(Me.RadioButtonHDX)
        Me.Panel2.Controls.Add(Me.RadioButtonFDX)
        Me.Panel2.Location = New System.Drawing.Point(5, 150)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(230, 28)
        '
        'RadioButtonUANT
        '
        Me.RadioButtonUANT.Location = New System.Drawing.Point(170, 5)
        Me.RadioButtonUANT.Name = "RadioButtonUANT"
        Me.RadioButtonUANT.Size = New System.Drawing.Size(53, 19)
        Me.RadioButtonUANT.TabIndex = 3
        Me.RadioButtonUANT.TabStop = False
        Me.RadioButtonUANT.Text = "&UAnt"
        '
        'RadioButtonRSSI
        '
        Me.RadioButtonRSSI.Location = New System.Drawing.Point(115, 5)
        Me.RadioButtonRSSI.Name = "RadioButtonRSSI"
        Me.RadioButtonRSSI.Size = New System.Drawing.Size(53, 19)
        Me.RadioButtonRSSI.TabIndex = 2
        Me.RadioButtonRSSI.TabStop = False
        Me.RadioButtonRSSI.Text = "&RSSI"
        '
        'RadioButtonHDX
        '
        Me.RadioButtonHDX.Location = New System.Drawing.Point(60, 5)
        Me.RadioButtonHDX.Name = "RadioButtonHDX"
        Me.RadioButtonHDX.Size = New System.Drawing.Size(52, 19)
        Me.RadioButtonHDX.TabIndex = 1
        Me.RadioButtonHDX.TabStop = False
        Me.RadioButtonHDX.Text = "&HDX"
        '
        'RadioButtonFDX
        '
        Me.RadioButtonFDX.Checked = True
        Me.RadioButtonFDX.Location = New System.Drawing.Point(5, 5)
        Me.RadioButtonFDX.Name = "RadioButtonFDX"
        Me.RadioButtonFDX.Size = New System.Drawing.Size(48, 19)
        Me.RadioButtonFDX.TabIndex = 0
        Me.RadioButtonFDX.Text = "&FDX"
        '
        'PanelGraph
        '
        Me.PanelGraph.BackColor = System.Drawing.SystemColors.Window
        Me.PanelGraph.Controls.Add(Me.PictureBoxXAxis)
        Me.PanelGraph.Controls.Add(Me.PictureBoxGraph)
        Me.PanelGraph.Location = New System.Drawing.Point(7, 3)
        Me.PanelGraph.Name = "PanelGraph"
        Me.PanelGraph.Size = New System.Drawing.Size(227, 126)
        '
        'PictureBoxXAxis
        '
        Me.PictureBoxXAxis.Location = New System.Drawing.Point(5, 97)
        Me.PictureBoxXAxis.Name = "PictureBoxXAxis"
        Me.PictureBoxXAxis.Size = New System.Drawing.Size(216, 28)
        '
        'PanelDelay
        '
        Me.PanelDelay.BackColor = System.Drawing.SystemColors.Window
        Me.PanelDelay.Controls.Add(Me.LabelDelay)
        Me.PanelDelay.Controls.Add(Me.TrackBarDelay)
        Me.PanelDelay.Location = New System.Drawing.Point(0, 181)
        Me.PanelDelay.Name = "PanelDelay"
        Me.PanelDelay.Size = New System.Drawing.Size(238, 45)
        '
        'LabelDelay
        '
        Me.LabelDelay.BackColor = System.Drawing.SystemColors.Window
        Me.LabelDelay.Location = New System.Drawing.Point(3, 28)
        Me.LabelDelay.Name = "LabelDelay"
        Me.LabelDelay.Size = New System.Drawing.Size(232, 16)
        Me.LabelDelay.Text = "Label1"
        '
        'TrackBarDelay
        '
        Me.TrackBarDelay.BackColor = System.Drawing.SystemColors.Window
        Me.TrackBarDelay.LargeChange = 10
        Me.TrackBarDelay.Location = New System.Drawing.Point(3, 3)
        Me.TrackBarDelay.Maximum = 65
        Me.TrackBarDelay.Name = "TrackBarDelay"
        Me.TrackBarDelay.Size = New System.Drawing.Size(232, 22)
        Me.TrackBarDelay.TabIndex = 0
        Me.TrackBarDelay.TickFrequency = 10
        '
        'PanelZoom
        '
        Me.PanelZoom.BackColor = System.Drawing.SystemColors.Window
        Me.PanelZoom.Controls.Add(Me.LabelFrequency)
        Me.PanelZoom.Controls.Add(Me.TrackBarZoom)
        Me.PanelZoom.Location = New System.Drawing.Point(0, 226)
        Me.PanelZoom.Name = "PanelZoom"
        Me.PanelZoom.Size = New System.Drawing.Size(238, 45)
        '
        'LabelFrequency
        '
        Me.LabelFrequency.BackColor = System.Drawing.SystemColors.Window
        Me.LabelFrequency.Location = New System.Drawing.Point(3, 25)
        Me.LabelFrequency.Name = "LabelFrequency"
        Me.LabelFrequency.Size = New System.Drawing.Size(232, 16)
        Me.LabelFrequency.Text = "Label1"
        '
        'TrackBarZoom
        '
        Me.TrackBarZoom.BackColor = System.Drawing.SystemColors.Window
        Me.TrackBarZoom.Location = New System.Drawing.Point(3, 3)
        Me.TrackBarZoom.Maximum = 25
        Me.TrackBarZoom.Name = "TrackBarZoom"
        Me.TrackBarZoom.Size = New System.Drawing.Size(232, 22)
        Me.TrackBarZoom.TabIndex = 0
        Me.TrackBarZoom.TickFrequency = 5
        '
        'LabelRssiStatistics
        '
        Me.LabelRssiStatistics.BackColor = System.Drawing.Color.Silver
        Me.LabelRssiStatistics.Location = New System.Drawing.Point(8, 133)
        Me.LabelRssiStatistics.Name = "LabelRssiStatistics"
        Me.LabelRssiStatistics.Size = New System.Drawing.Size(226, 18)
        Me.LabelRssiStatistics.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FormDiagnostics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(238, 295)
        Me.Controls.Add(Me.LabelRssiStatistics)
        Me.Controls.Add(Me.PanelZoom)
        Me.Controls.Add(Me.PanelDelay)
        Me.Controls.Add(Me.PanelGraph)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelUant)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDiagnostics"
        Me.Text = "AIR300 Diagnostics"
        Me.PanelUant.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PanelGraph.ResumeLayout(False)
        Me.PanelDelay.ResumeLayout(False)
        Me.PanelZoom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBoxGraph As System.Windows.Forms.PictureBox
    Friend WithEvents TimerPoll As System.Windows.Forms.Timer
    Friend WithEvents PanelUant As System.Windows.Forms.Panel
    Friend WithEvents LabelUantValue As System.Windows.Forms.Label
    Friend WithEvents LabelUantCaption As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonUANT As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRSSI As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonHDX As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFDX As System.Windows.Forms.RadioButton
    Friend WithEvents PanelGraph As System.Windows.Forms.Panel
    Friend WithEvents PanelDelay As System.Windows.Forms.Panel
    Friend WithEvents LabelDelay As System.Windows.Forms.Label
    Friend WithEvents TrackBarDelay As System.Windows.Forms.TrackBar
    Friend WithEvents PanelZoom As System.Windows.Forms.Panel
    Friend WithEvents LabelFrequency As System.Windows.Forms.Label
    Friend WithEvents TrackBarZoom As System.Windows.Forms.TrackBar
    Friend WithEvents PictureBoxXAxis As System.Windows.Forms.PictureBox
    Friend WithEvents LabelRssiStatistics As System.Windows.Forms.Label
End Class
