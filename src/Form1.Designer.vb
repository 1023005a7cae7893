<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Me.MenuItemSettings = New System.Windows.Forms.MenuItem
        Me.MenuItemExit = New System.Windows.Forms.MenuItem
        Me.MenuItemScope = New System.Windows.Forms.MenuItem
        Me.MenuItemAbout = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItemAdvancedTags = New System.Windows.Forms.MenuItem
        Me.MenuItemConfigReader = New System.Windows.Forms.MenuItem
        Me.MenuItemTestAir300RegSettings = New System.Windows.Forms.MenuItem
        Me.MenuItemSetAIR300RegSettings = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemViewTaglist = New System.Windows.Forms.MenuItem
        Me.MenuItemViewSingleRead = New System.Windows.Forms.MenuItem
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ButtonReadLF = New System.Windows.Forms.Button
        Me.Timer_read_taglist = New System.Windows.Forms.Timer
        Me.ButtonClear = New System.Windows.Forms.Button
        Me.ButtonNoAnimalTag = New System.Windows.Forms.Button
        Me.ButtonInvalidCountryCode = New System.Windows.Forms.Button
        Me.LabelNoAnimalTag = New System.Windows.Forms.Label
        Me.LabelInvalidCountryCode = New System.Windows.Forms.Label
        Me.ButtonTagnumber = New System.Windows.Forms.Button
        Me.PanelTaglist = New System.Windows.Forms.Panel
        Me.PanelSingleRead = New System.Windows.Forms.Panel
        Me.TextBoxTagnumber = New System.Windows.Forms.TextBox
        Me.ProgressBarSingleRead = New System.Windows.Forms.ProgressBar
        Me.CheckBoxReadPermanent = New System.Windows.Forms.CheckBox
        Me.ButtonReadSingle = New System.Windows.Forms.Button
        Me.TimerProgress = New System.Windows.Forms.Timer
        Me.TimerHideTextBoxTagnumber = New System.Windows.Forms.Timer
        Me.PanelTaglist.SuspendLayout()
        Me.PanelSingleRead.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuItemSettings
        '
        Me.MenuItemSettings.Text = "Program &settings..."
        '
        'MenuItemExit
        '
        Me.MenuItemExit.Text = "E&xit"
        '
        'MenuItemScope
        '
        Me.MenuItemScope.Text = "&Diagnostics..."
        '
        'MenuItemAbout
        '
        Me.MenuItemAbout.Text = "&About..."
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItemAbout)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemScope)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemAdvancedTags)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemConfigReader)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemSettings)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemExit)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemTestAir300RegSettings)
        Me.MenuItem1.MenuItems.Add(Me.MenuItemSetAIR300RegSettings)
        Me.MenuItem1.Text = "Menu"
        '
        'MenuItemAdvancedTags
        '
        Me.MenuItemAdvancedTags.Text = "Advanced tags..."
        '
        'MenuItemConfigReader
        '
        Me.MenuItemConfigReader.Text = "Configure reader..."
        '
        'MenuItemTestAir300RegSettings
        '
        Me.MenuItemTestAir300RegSettings.Text = "Test AIR300 regsettings"
        '
        'MenuItemSetAIR300RegSettings
        '
        Me.MenuItemSetAIR300RegSettings.Text = "Set AIR300 regsettings"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItemViewTaglist)
        Me.MenuItem2.MenuItems.Add(Me.MenuItemViewSingleRead)
        Me.MenuItem2.Text = "View"
        '
        'MenuItemViewTaglist
        '
        Me.MenuItemViewTaglist.Text = "Taglist"
        '
        'MenuItemViewSingleRead
        '
        Me.MenuItemViewSingleRead.Text = "Single read"
        '
        'ListView1
        '
        Me.ListView1.Enabled = False
        Me.ListView1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.ListView1.Location = New System.Drawing.Point(4, 4)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(230, 176)
        Me.ListView1.TabIndex = 14
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ButtonReadLF
        '
        Me.ButtonReadLF.Location = New System.Drawing.Point(4, 184)
        Me.ButtonReadLF.Name = "ButtonReadLF"
        Me.ButtonReadLF.Size = New System.Drawing.Size(164, 41)
        Me.ButtonReadLF.TabIndex = 16
        Me.ButtonReadLF.Text = "START read"
        '
        'Timer_read_taglist
        '
        Me.Timer_read_taglist.Interval = 10000
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(169, 184)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(65, 41)
        Me.ButtonClear.TabIndex = 18
        Me.ButtonClear.Text = "Clear list"
        '
        'ButtonNoAnimalTag
        '
        Me.ButtonNoAnimalTag.BackColor = System.Drawing.Color.Yellow
        Me.ButtonNoAnimalTag.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonNoAnimalTag.ForeColor = System.Drawing.Color.Blue
        Me.ButtonNoAnimalTag.Location = New System.Drawing.Point(491, 128)
        Me.ButtonNoAnimalTag.Name = "ButtonNoAnimalTag"
        Me.ButtonNoAnimalTag.Size = New System.Drawing.Size(215, 21)
        Me.ButtonNoAnimalTag.TabIndex = 24
        Me.ButtonNoAnimalTag.Text = "No animal Tag"
        Me.ButtonNoAnimalTag.Visible = False
        '
        'ButtonInvalidCountryCode
        '
        Me.ButtonInvalidCountryCode.BackColor = System.Drawing.Color.Yellow
        Me.ButtonInvalidCountryCode.ForeColor = System.Drawing.Color.Blue
        Me.ButtonInvalidCountryCode.Location = New System.Drawing.Point(491, 101)
        Me.ButtonInvalidCountryCode.Name = "ButtonInvalidCountryCode"
        Me.ButtonInvalidCountryCode.Size = New System.Drawing.Size(215, 21)
        Me.ButtonInvalidCountryCode.TabIndex = 25
        Me.ButtonInvalidCountryCode.Text = "Manufacturer/Country code > 999"
        Me.ButtonInvalidCountryCode.Visible = False
        '
        'LabelNoAnimalTag
        '
        Me.LabelNoAnimalTag.BackColor = System.Drawing.Color.Gray
        Me.LabelNoAnimalTag.Location = New System.Drawing.Point(498, 134)
        Me.LabelNoAnimalTag.Name = "LabelNoAnimalTag"
        Me.LabelNoAnimalTag.Size = New System.Drawing.Size(215, 18)
        Me.LabelNoAnimalTag.Text = "Label1"
        Me.LabelNoAnimalTag.Visible = False
        '
        'LabelInvalidCountryCode
        '
        Me.LabelInvalidCountryCode.BackColor = System.Drawing.Color.Gray
        Me.LabelInvalidCountryCode.Location = New System.Drawing.Point(497, 107)
        Me.LabelInvalidCountryCode.Name = "LabelInvalidCountryCode"
        Me.LabelInvalidCountryCode.Size = New System.Drawing.Size(215, 19)
        Me.LabelInvalidCountryCode.Text = "Label1"
        Me.LabelInvalidCountryCode.Visible = False
        '
        'ButtonTagnumber
        '
        Me.ButtonTagnumber.Enabled = False
        Me.ButtonTagnumber.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonTagnumber.Location = New System.Drawing.Point(52, 172)
        Me.ButtonTagnumber.Name = "ButtonTagnumber"
        Me.ButtonTagnumber.Size = New System.Drawing.Size(129, 23)
        Me.ButtonTagnumber.TabIndex = 29
        Me.ButtonTagnumber.Text = "tagnumber"
        '
        'PanelTaglist
        '
        Me.PanelTaglist.Controls.Add(Me.ButtonTagnumber)
        Me.PanelTaglist.Controls.Add(Me.ListView1)
        Me.PanelTaglist.Controls.Add(Me.ButtonReadLF)
        Me.PanelTaglist.Controls.Add(Me.ButtonClear)
        Me.PanelTaglist.Location = New System.Drawing.Point(0, 28)
        Me.PanelTaglist.Name = "PanelTaglist"
        Me.PanelTaglist.Size = New System.Drawing.Size(240, 234)
        '
        'PanelSingleRead
        '
        Me.PanelSingleRead.Controls.Add(Me.TextBoxTagnumber)
        Me.PanelSingleRead.Controls.Add(Me.ProgressBarSingleRead)
        Me.PanelSingleRead.Controls.Add(Me.CheckBoxReadPermanent)
        Me.PanelSingleRead.Controls.Add(Me.ButtonReadSingle)
        Me.PanelSingleRead.Location = New System.Drawing.Point(245, 28)
        Me.PanelSingleRead.Name = "PanelSingleRead"
        Me.PanelSingleRead.Size = New System.Drawing.Size(240, 234)
        '
        'TextBoxTagnumber
        '
        Me.TextBoxTagnumber.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.TextBoxTagnumber.Location = New System.Drawing.Point(16, 100)
        Me.TextBoxTagnumber.Multiline = True
        Me.TextBoxTagnumber.Name = "TextBoxTagnumber"
        Me.TextBoxTagnumber.ReadOnly = True
        Me.TextBoxTagnumber.Size = New System.Drawing.Size(204, 80)
        Me.TextBoxTagnumber.TabIndex = 4
        Me.TextBoxTagnumber.Text = "TextBoxTagnumber"
        Me.TextBoxTagnumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxTagnumber.Visible = False
        Me.TextBoxTagnumber.WordWrap = False
        '
        'ProgressBarSingleRead
        '
        Me.ProgressBarSingleRead.Location = New System.Drawing.Point(16, 204)
        Me.ProgressBarSingleRead.Maximum = 10
        Me.ProgressBarSingleRead.Name = "ProgressBarSingleRead"
        Me.ProgressBarSingleRead.Size = New System.Drawing.Size(204, 21)
        Me.ProgressBarSingleRead.Visible = False
        '
        'CheckBoxReadPermanent
        '
        Me.CheckBoxReadPermanent.Location = New System.Drawing.Point(16, 4)
        Me.CheckBoxReadPermanent.Name = "CheckBoxReadPermanent"
        Me.CheckBoxReadPermanent.Size = New System.Drawing.Size(200, 21)
        Me.CheckBoxReadPermanent.TabIndex = 2
        Me.CheckBoxReadPermanent.Text = "read permanent"
        '
        'ButtonReadSingle
        '
        Me.ButtonReadSingle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonReadSingle.Location = New System.Drawing.Point(16, 30)
        Me.ButtonReadSingle.Name = "ButtonReadSingle"
        Me.ButtonReadSingle.Size = New System.Drawing.Size(204, 64)
        Me.ButtonReadSingle.TabIndex = 0
        Me.ButtonReadSingle.Text = "READBUTTON"
        '
        'TimerProgress
        '
        Me.TimerProgress.Interval = 1000
        '
        'TimerHideTextBoxTagnumber
        '
        Me.TimerHideTextBoxTagnumber.Interval = 10000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 295)
        Me.Controls.Add(Me.PanelSingleRead)
        Me.Controls.Add(Me.PanelTaglist)
        Me.Controls.Add(Me.ButtonInvalidCountryCode)
        Me.Controls.Add(Me.LabelInvalidCountryCode)
        Me.Controls.Add(Me.ButtonNoAnimalTag)
        Me.Controls.Add(Me.LabelNoAnimalTag)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "FormMain"
        Me.PanelTaglist.ResumeLayout(False)
        Me.PanelSingleRead.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItemSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemScope As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ButtonReadLF As System.Windows.Forms.Button
    Friend WithEvents Timer_read_taglist As System.Windows.Forms.Timer
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents MenuItemAdvancedTags As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemConfigReader As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTestAir300RegSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSetAIR300RegSettings As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonNoAnimalTag As System.Windows.Forms.Button
    Friend WithEvents ButtonInvalidCountryCode As System.Windows.Forms.Button
    Friend WithEvents LabelNoAnimalTag As System.Windows.Forms.Label
    Friend WithEvents LabelInvalidCountryCode As System.Windows.Forms.Label
    Friend WithEvents ButtonTagnumber As System.Windows.Forms.Button
    Friend WithEvents PanelTaglist As System.Windows.Forms.Panel
    Friend WithEvents PanelSingleRead As System.Windows.Forms.Panel
    Friend WithEvents ButtonReadSingle As System.Windows.Forms.Button
    Friend WithEvents CheckBoxReadPermanent As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBarSingleRead As System.Windows.Forms.ProgressBar
    Friend WithEvents TimerProgress As System.Windows.Forms.Timer
    Friend WithEvents TextBoxTagnumber As System.Windows.Forms.TextBox
    Friend WithEvents TimerHideTextBoxTagnumber As System.Windows.Forms.Timer
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemViewTaglist As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemViewSingleRead As System.Windows.Forms.MenuItem

End Class
