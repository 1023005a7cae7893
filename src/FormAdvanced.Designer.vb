<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAdvanced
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
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBoxTagData = New System.Windows.Forms.TextBox
        Me.ButtonRead = New System.Windows.Forms.Button
        Me.ButtonWrite = New System.Windows.Forms.Button
        Me.PanelHexData = New System.Windows.Forms.Panel
        Me.LabelUID = New System.Windows.Forms.Label
        Me.ButtonShowStatus = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelTagType = New System.Windows.Forms.Label
        Me.RadioButtonFDX = New System.Windows.Forms.RadioButton
        Me.RadioButtonHDX = New System.Windows.Forms.RadioButton
        Me.ButtonTest = New System.Windows.Forms.Button
        Me.PanelHexData.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(24, 46)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(22, 23)
        Me.TextBox1.TabIndex = 0
        '
        'TextBoxTagData
        '
        Me.TextBoxTagData.Location = New System.Drawing.Point(3, 22)
        Me.TextBoxTagData.Name = "TextBoxTagData"
        Me.TextBoxTagData.Size = New System.Drawing.Size(223, 23)
        Me.TextBoxTagData.TabIndex = 1
        '
        'ButtonRead
        '
        Me.ButtonRead.Location = New System.Drawing.Point(5, 10)
        Me.ButtonRead.Name = "ButtonRead"
        Me.ButtonRead.Size = New System.Drawing.Size(110, 40)
        Me.ButtonRead.TabIndex = 2
        Me.ButtonRead.Text = "Read tag"
        '
        'ButtonWrite
        '
        Me.ButtonWrite.Location = New System.Drawing.Point(125, 10)
        Me.ButtonWrite.Name = "ButtonWrite"
        Me.ButtonWrite.Size = New System.Drawing.Size(110, 40)
        Me.ButtonWrite.TabIndex = 4
        Me.ButtonWrite.Text = "Write tag"
        '
        'PanelHexData
        '
        Me.PanelHexData.Controls.Add(Me.LabelUID)
        Me.PanelHexData.Controls.Add(Me.ButtonShowStatus)
        Me.PanelHexData.Controls.Add(Me.TextBox1)
        Me.PanelHexData.Controls.Add(Me.Label1)
        Me.PanelHexData.Controls.Add(Me.TextBoxTagData)
        Me.PanelHexData.Location = New System.Drawing.Point(5, 55)
        Me.PanelHexData.Name = "PanelHexData"
        Me.PanelHexData.Size = New System.Drawing.Size(230, 202)
        Me.PanelHexData.Visible = False
        '
        'LabelUID
        '
        Me.LabelUID.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LabelUID.Location = New System.Drawing.Point(3, 185)
        Me.LabelUID.Name = "LabelUID"
        Me.LabelUID.Size = New System.Drawing.Size(224, 16)
        Me.LabelUID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ButtonShowStatus
        '
        Me.ButtonShowStatus.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonShowStatus.Location = New System.Drawing.Point(3, 75)
        Me.ButtonShowStatus.Name = "ButtonShowStatus"
        Me.ButtonShowStatus.Size = New System.Drawing.Size(223, 47)
        Me.ButtonShowStatus.TabIndex = 8
        Me.ButtonShowStatus.Text = "Button1"
        Me.ButtonShowStatus.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.Text = "user data"
        '
        'LabelTagType
        '
        Me.LabelTagType.Location = New System.Drawing.Point(5, 260)
        Me.LabelTagType.Name = "LabelTagType"
        Me.LabelTagType.Size = New System.Drawing.Size(56, 18)
        Me.LabelTagType.Text = "tag type"
        '
        'RadioButtonFDX
        '
        Me.RadioButtonFDX.Location = New System.Drawing.Point(63, 260)
        Me.RadioButtonFDX.Name = "RadioButtonFDX"
        Me.RadioButtonFDX.Size = New System.Drawing.Size(51, 16)
        Me.RadioButtonFDX.TabIndex = 10
        Me.RadioButtonFDX.TabStop = False
        Me.RadioButtonFDX.Text = "FDX"
        '
        'RadioButtonHDX
        '
        Me.RadioButtonHDX.Location = New System.Drawing.Point(120, 260)
        Me.RadioButtonHDX.Name = "RadioButtonHDX"
        Me.RadioButtonHDX.Size = New System.Drawing.Size(51, 16)
        Me.RadioButtonHDX.TabIndex = 11
        Me.RadioButtonHDX.TabStop = False
        Me.RadioButtonHDX.Text = "HDX"
        '
        'ButtonTest
        '
        Me.ButtonTest.Location = New System.Drawing.Point(174, 250)
        Me.ButtonTest.Name = "ButtonTest"
        Me.ButtonTest.Size = New System.Drawing.Size(57, 35)
        Me.ButtonTest.TabIndex = 14
        Me.ButtonTest.Text = "TEST"
        Me.ButtonTest.Visible = False
        '
        'FormAdvanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 295)
        Me.Controls.Add(Me.ButtonWrite)
        Me.Controls.Add(Me.ButtonRead)
        Me.Controls.Add(Me.ButtonTest)
        Me.Controls.Add(Me.RadioButtonHDX)
        Me.Controls.Add(Me.RadioButtonFDX)
        Me.Controls.Add(Me.LabelTagType)
        Me.Controls.Add(Me.PanelHexData)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAdvanced"
        Me.Text = "Advanced tags"
        Me.PanelHexData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTagData As System.Windows.Forms.TextBox
    Friend WithEvents ButtonRead As System.Windows.Forms.Button
    Friend WithEvents ButtonWrite As System.Windows.Forms.Button
    Friend WithEvents PanelHexData As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelTagType As System.Windows.Forms.Label
    Friend WithEvents RadioButtonFDX As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonHDX As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonShowStatus As System.Windows.Forms.Button
    Friend WithEvents ButtonTest As System.Windows.Forms.Button
    Friend WithEvents LabelUID As System.Windows.Forms.Label
End Class
