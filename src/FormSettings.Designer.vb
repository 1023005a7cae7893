<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSettings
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
        Me.ButtonRegistrySettingsAir300 = New System.Windows.Forms.Button
        Me.ComboBoxTagFormat = New System.Windows.Forms.ComboBox
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelFormatInfo = New System.Windows.Forms.Label
        Me.LabelTagWavFile = New System.Windows.Forms.Label
        Me.ButtonBeep = New System.Windows.Forms.Button
        Me.ComboBoxWavFiles = New System.Windows.Forms.ComboBox
        Me.CheckBoxBeepOnRead = New System.Windows.Forms.CheckBox
        Me.CheckBoxLogReads = New System.Windows.Forms.CheckBox
        Me.CheckBoxIcarWarnings = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'ButtonRegistrySettingsAir300
        '
        Me.ButtonRegistrySettingsAir300.Location = New System.Drawing.Point(17, 242)
        Me.ButtonRegistrySettingsAir300.Name = "ButtonRegistrySettingsAir300"
        Me.ButtonRegistrySettingsAir300.Size = New System.Drawing.Size(205, 30)
        Me.ButtonRegistrySettingsAir300.TabIndex = 0
        Me.ButtonRegistrySettingsAir300.Text = "create AIR300 registry settings"
        '
        'ComboBoxTagFormat
        '
        Me.ComboBoxTagFormat.Location = New System.Drawing.Point(4, 80)
        Me.ComboBoxTagFormat.Name = "ComboBoxTagFormat"
        Me.ComboBoxTagFormat.Size = New System.Drawing.Size(179, 23)
        Me.ComboBoxTagFormat.TabIndex = 1
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(124, 10)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(110, 40)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Cancel"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(4, 10)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(110, 40)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.Text = "Tag display format"
        '
        'LabelFormatInfo
        '
        Me.LabelFormatInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabelFormatInfo.Location = New System.Drawing.Point(4, 106)
        Me.LabelFormatInfo.Name = "LabelFormatInfo"
        Me.LabelFormatInfo.Size = New System.Drawing.Size(230, 53)
        Me.LabelFormatInfo.Text = "Tag display format"
        '
        'LabelTagWavFile
        '
        Me.LabelTagWavFile.Location = New System.Drawing.Point(4, 152)
        Me.LabelTagWavFile.Name = "LabelTagWavFile"
        Me.LabelTagWavFile.Size = New System.Drawing.Size(230, 16)
        Me.LabelTagWavFile.Text = "Sound on read"
        '
        'ButtonBeep
        '
        Me.ButtonBeep.Location = New System.Drawing.Point(189, 169)
        Me.ButtonBeep.Name = "ButtonBeep"
        Me.ButtonBeep.Size = New System.Drawing.Size(45, 22)
        Me.ButtonBeep.TabIndex = 12
        Me.ButtonBeep.Text = ">"
        '
        'ComboBoxWavFiles
        '
        Me.ComboBoxWavFiles.Location = New System.Drawing.Point(4, 169)
        Me.ComboBoxWavFiles.Name = "ComboBoxWavFiles"
        Me.ComboBoxWavFiles.Size = New System.Drawing.Size(179, 23)
        Me.ComboBoxWavFiles.TabIndex = 11
        '
        'CheckBoxBeepOnRead
        '
        Me.CheckBoxBeepOnRead.Location = New System.Drawing.Point(4, 198)
        Me.CheckBoxBeepOnRead.Name = "CheckBoxBeepOnRead"
        Me.CheckBoxBeepOnRead.Size = New System.Drawing.Size(109, 18)
        Me.CheckBoxBeepOnRead.TabIndex = 15
        Me.CheckBoxBeepOnRead.Text = "Beep on read"
        '
        'CheckBoxLogReads
        '
        Me.CheckBoxLogReads.Location = New System.Drawing.Point(4, 222)
        Me.CheckBoxLogReads.Name = "CheckBoxLogReads"
        Me.CheckBoxLogReads.Size = New System.Drawing.Size(87, 18)
        Me.CheckBoxLogReads.TabIndex = 16
        Me.CheckBoxLogReads.Text = "Log reads"
        '
        'CheckBoxIcarWarnings
        '
        Me.CheckBoxIcarWarnings.Location = New System.Drawing.Point(113, 198)
        Me.CheckBoxIcarWarnings.Name = "CheckBoxIcarWarnings"
        Me.CheckBoxIcarWarnings.Size = New System.Drawing.Size(120, 18)
        Me.CheckBoxIcarWarnings.TabIndex = 20
        Me.CheckBoxIcarWarnings.Text = "Show warnings"
        '
        'FormSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 295)
        Me.Controls.Add(Me.CheckBoxIcarWarnings)
        Me.Controls.Add(Me.CheckBoxLogReads)
        Me.Controls.Add(Me.CheckBoxBeepOnRead)
        Me.Controls.Add(Me.LabelTagWavFile)
        Me.Controls.Add(Me.ButtonBeep)
        Me.Controls.Add(Me.ComboBoxWavFiles)
        Me.Controls.Add(Me.LabelFormatInfo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ComboBoxTagFormat)
        Me.Controls.Add(Me.ButtonRegistrySettingsAir300)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSettings"
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonRegistrySettingsAir300 As System.Windows.Forms.Button
    Friend WithEvents ComboBoxTagFormat As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelFormatInfo As System.Windows.Forms.Label
    Friend WithEvents LabelTagWavFile As System.Windows.Forms.Label
    Friend WithEvents ButtonBeep As System.Windows.Forms.Button
    Friend WithEvents ComboBoxWavFiles As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxBeepOnRead As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLogReads As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIcarWarnings As System.Windows.Forms.CheckBox
End Class
