<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfig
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
        Me.CheckBoxHDXADV = New System.Windows.Forms.CheckBox
        Me.CheckBoxH4002 = New System.Windows.Forms.CheckBox
        Me.CheckBoxHDX = New System.Windows.Forms.CheckBox
        Me.CheckBoxFDX = New System.Windows.Forms.CheckBox
        Me.ComboBoxOutputFormat = New System.Windows.Forms.ComboBox
        Me.ButtonSetApply = New System.Windows.Forms.Button
        Me.RadioButtonWSyncOFF = New System.Windows.Forms.RadioButton
        Me.RadioButtonWSyncON = New System.Windows.Forms.RadioButton
        Me.ButtonShowStatus = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItemRefresh = New System.Windows.Forms.MenuItem
        Me.MenuItemResetAll = New System.Windows.Forms.MenuItem
        Me.MenuItemClose = New System.Windows.Forms.MenuItem
        Me.TextBoxVersion = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBoxHDXADV
        '
        Me.CheckBoxHDXADV.Location = New System.Drawing.Point(27, 88)
        Me.CheckBoxHDXADV.Name = "CheckBoxHDXADV"
        Me.CheckBoxHDXADV.Size = New System.Drawing.Size(85, 16)
        Me.CheckBoxHDXADV.TabIndex = 9
        Me.CheckBoxHDXADV.Text = "HDX-ADV"
        '
        'CheckBoxH4002
        '
        Me.CheckBoxH4002.Location = New System.Drawing.Point(27, 69)
        Me.CheckBoxH4002.Name = "CheckBoxH4002"
        Me.CheckBoxH4002.Size = New System.Drawing.Size(77, 16)
        Me.CheckBoxH4002.TabIndex = 6
        Me.CheckBoxH4002.Text = "H4002"
        '
        'CheckBoxHDX
        '
        Me.CheckBoxHDX.Location = New System.Drawing.Point(27, 48)
        Me.CheckBoxHDX.Name = "CheckBoxHDX"
        Me.CheckBoxHDX.Size = New System.Drawing.Size(75, 16)
        Me.CheckBoxHDX.TabIndex = 7
        Me.CheckBoxHDX.Text = "HDX"
        '
        'CheckBoxFDX
        '
        Me.CheckBoxFDX.Location = New System.Drawing.Point(27, 28)
        Me.CheckBoxFDX.Name = "CheckBoxFDX"
        Me.CheckBoxFDX.Size = New System.Drawing.Size(73, 16)
        Me.CheckBoxFDX.TabIndex = 8
        Me.CheckBoxFDX.Text = "FDX-B"
        '
        'ComboBoxOutputFormat
        '
        Me.ComboBoxOutputFormat.Location = New System.Drawing.Point(6, 137)
        Me.ComboBoxOutputFormat.Name = "ComboBoxOutputFormat"
        Me.ComboBoxOutputFormat.Size = New System.Drawing.Size(225, 23)
        Me.ComboBoxOutputFormat.TabIndex = 11
        '
        'ButtonSetApply
        '
        Me.ButtonSetApply.Location = New System.Drawing.Point(4, 232)
        Me.ButtonSetApply.Name = "ButtonSetApply"
        Me.ButtonSetApply.Size = New System.Drawing.Size(229, 32)
        Me.ButtonSetApply.TabIndex = 6
        Me.ButtonSetApply.Text = "Apply settings"
        '
        'RadioButtonWSyncOFF
        '
        Me.RadioButtonWSyncOFF.Location = New System.Drawing.Point(142, 48)
        Me.RadioButtonWSyncOFF.Name = "RadioButtonWSyncOFF"
        Me.RadioButtonWSyncOFF.Size = New System.Drawing.Size(66, 21)
        Me.RadioButtonWSyncOFF.TabIndex = 9
        Me.RadioButtonWSyncOFF.Text = "Off"
        '
        'RadioButtonWSyncON
        '
        Me.RadioButtonWSyncON.Location = New System.Drawing.Point(142, 28)
        Me.RadioButtonWSyncON.Name = "RadioButtonWSyncON"
        Me.RadioButtonWSyncON.Size = New System.Drawing.Size(66, 21)
        Me.RadioButtonWSyncON.TabIndex = 8
        Me.RadioButtonWSyncON.Text = "On"
        '
        'ButtonShowStatus
        '
        Me.ButtonShowStatus.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonShowStatus.Location = New System.Drawing.Point(4, 40)
        Me.ButtonShowStatus.Name = "ButtonShowStatus"
        Me.ButtonShowStatus.Size = New System.Drawing.Size(227, 86)
        Me.ButtonShowStatus.TabIndex = 13
        Me.ButtonShowStatus.Text = "Button1"
        Me.ButtonShowStatus.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonShowStatus)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.RadioButtonWSyncOFF)
        Me.Panel1.Controls.Add(Me.RadioButtonWSyncON)
        Me.Panel1.Controls.Add(Me.ComboBoxOutputFormat)
        Me.Panel1.Controls.Add(Me.CheckBoxHDXADV)
        Me.Panel1.Controls.Add(Me.CheckBoxFDX)
        Me.Panel1.Controls.Add(Me.CheckBoxHDX)
        Me.Panel1.Controls.Add(Me.CheckBoxH4002)
        Me.Panel1.Location = New System.Drawing.Point(1, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(234, 166)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(178, 16)
        Me.Label3.Text = "Output format"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(122, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Wireless Sync"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 20)
        Me.Label1.Text = "Transponder"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItemRefresh)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemResetAll)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemClose)
        Me.MenuItem1.Text = "Menu"
        '
        'MenuItemRefresh
        '
        Me.MenuItemRefresh.Text = "Refresh display"
        '
        'MenuItemResetAll
        '
        Me.MenuItemResetAll.Text = "Reset factory settings..."
        '
        'MenuItemClose
        '
        Me.MenuItemClose.Text = "Exit"
        '
        'TextBoxVersion
        '
        Me.TextBoxVersion.Enabled = False
        Me.TextBoxVersion.Location = New System.Drawing.Point(4, 35)
        Me.TextBoxVersion.Multiline = True
        Me.TextBoxVersion.Name = "TextBoxVersion"
        Me.TextBoxVersion.Size = New System.Drawing.Size(228, 23)
        Me.TextBoxVersion.TabIndex = 17
        Me.TextBoxVersion.Text = "please wait"
        Me.TextBoxVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FormConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 295)
        Me.Controls.Add(Me.TextBoxVersion)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonSetApply)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FormConfig"
        Me.Text = "AIR300 settings"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckBoxHDXADV As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxH4002 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHDX As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxFDX As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonSetApply As System.Windows.Forms.Button
    Friend WithEvents RadioButtonWSyncOFF As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonWSyncON As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBoxOutputFormat As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonShowStatus As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemResetAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemClose As System.Windows.Forms.MenuItem
    Friend WithEvents TextBoxVersion As System.Windows.Forms.TextBox
End Class
