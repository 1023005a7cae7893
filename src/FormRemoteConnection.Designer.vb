<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRemoteConnection
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SerialPortReader = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPortRemote = New System.IO.Ports.SerialPort(Me.components)
        Me.LabelError = New System.Windows.Forms.Label()
        Me.TimerDisplay = New System.Windows.Forms.Timer()
        Me.ButtonCloseMe = New System.Windows.Forms.Button()
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.ComboBoxComPorts = New System.Windows.Forms.ComboBox()
        Me.TimerAutoconnect = New System.Windows.Forms.Timer()
        Me.LabelConnectionStatus = New System.Windows.Forms.Label()
        Me.LabelRemotePort = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'SerialPortReader
        '
        Me.SerialPortReader.PortName = "COM7"
        '
        'SerialPortRemote
        '
        Me.SerialPortRemote.PortName = "COM7"
        '
        'LabelError
        '
        Me.LabelError.Location = New System.Drawing.Point(8, 190)
        Me.LabelError.Name = "LabelError"
        Me.LabelError.Size = New System.Drawing.Size(223, 31)
        Me.LabelError.Text = "Label1"
        Me.LabelError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimerDisplay
        '
        Me.TimerDisplay.Interval = 1000
        '
        'ButtonCloseMe
        '
        Me.ButtonCloseMe.Location = New System.Drawing.Point(8, 224)
        Me.ButtonCloseMe.Name = "ButtonCloseMe"
        Me.ButtonCloseMe.Size = New System.Drawing.Size(223, 50)
        Me.ButtonCloseMe.TabIndex = 1
        Me.ButtonCloseMe.Text = "close me"
        '
        'ButtonStart
        '
        Me.ButtonStart.Location = New System.Drawing.Point(8, 13)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(223, 50)
        Me.ButtonStart.TabIndex = 2
        Me.ButtonStart.Text = "start remote connection"
        '
        'ComboBoxComPorts
        '
        Me.ComboBoxComPorts.Location = New System.Drawing.Point(8, 90)
        Me.ComboBoxComPorts.Name = "ComboBoxComPorts"
        Me.ComboBoxComPorts.Size = New System.Drawing.Size(223, 23)
        Me.ComboBoxComPorts.TabIndex = 4
        '
        'TimerAutoconnect
        '
        '
        'LabelConnectionStatus
        '
        Me.LabelConnectionStatus.Location = New System.Drawing.Point(8, 143)
        Me.LabelConnectionStatus.Name = "LabelConnectionStatus"
        Me.LabelConnectionStatus.Size = New System.Drawing.Size(223, 37)
        Me.LabelConnectionStatus.Text = "Label1"
        '
        'LabelRemotePort
        '
        Me.LabelRemotePort.Location = New System.Drawing.Point(8, 74)
        Me.LabelRemotePort.Name = "LabelRemotePort"
        Me.LabelRemotePort.Size = New System.Drawing.Size(229, 15)
        Me.LabelRemotePort.Text = "remote comport:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 125)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(223, 15)
        Me.Label1.Text = "port status:"
        '
        'FormRemoteConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 295)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelRemotePort)
        Me.Controls.Add(Me.LabelConnectionStatus)
        Me.Controls.Add(Me.ComboBoxComPorts)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.ButtonCloseMe)
        Me.Controls.Add(Me.LabelError)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRemoteConnection"
        Me.Text = "Remote connection"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SerialPortReader As System.IO.Ports.SerialPort
    Friend WithEvents SerialPortRemote As System.IO.Ports.SerialPort
    Friend WithEvents LabelError As System.Windows.Forms.Label
    Friend WithEvents TimerDisplay As System.Windows.Forms.Timer
    Friend WithEvents ButtonCloseMe As System.Windows.Forms.Button
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents ComboBoxComPorts As System.Windows.Forms.ComboBox
    Friend WithEvents TimerAutoconnect As System.Windows.Forms.Timer
    Friend WithEvents LabelConnectionStatus As System.Windows.Forms.Label
    Friend WithEvents LabelRemotePort As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
