<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMobileScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ButtExit = New System.Windows.Forms.Button()
        Me.GroupKeypad = New System.Windows.Forms.GroupBox()
        Me.TextDisplay = New System.Windows.Forms.TextBox()
        Me.ButtonSend = New System.Windows.Forms.Button()
        Me.QuickText = New System.Windows.Forms.RichTextBox()
        Me.GroupKeypad2 = New System.Windows.Forms.GroupBox()
        Me.ButtonSet1 = New System.Windows.Forms.Button()
        Me.ButtonSet2 = New System.Windows.Forms.Button()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.TimerResend = New System.Windows.Forms.Timer(Me.components)
        Me.CheckBigFont = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'ButtExit
        '
        Me.ButtExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.ButtExit.Location = New System.Drawing.Point(906, 550)
        Me.ButtExit.Name = "ButtExit"
        Me.ButtExit.Size = New System.Drawing.Size(81, 35)
        Me.ButtExit.TabIndex = 0
        Me.ButtExit.Text = "Exit"
        Me.ButtExit.UseVisualStyleBackColor = True
        '
        'GroupKeypad
        '
        Me.GroupKeypad.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.GroupKeypad.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.GroupKeypad.Location = New System.Drawing.Point(29, 187)
        Me.GroupKeypad.Name = "GroupKeypad"
        Me.GroupKeypad.Size = New System.Drawing.Size(393, 325)
        Me.GroupKeypad.TabIndex = 1
        Me.GroupKeypad.TabStop = False
        Me.GroupKeypad.Text = "Instructions 1"
        '
        'TextDisplay
        '
        Me.TextDisplay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.TextDisplay.ForeColor = System.Drawing.Color.Red
        Me.TextDisplay.Location = New System.Drawing.Point(28, 25)
        Me.TextDisplay.Multiline = True
        Me.TextDisplay.Name = "TextDisplay"
        Me.TextDisplay.Size = New System.Drawing.Size(960, 61)
        Me.TextDisplay.TabIndex = 2
        Me.TextDisplay.Text = "DISPLAY"
        Me.TextDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonSend
        '
        Me.ButtonSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.ButtonSend.ForeColor = System.Drawing.Color.MediumBlue
        Me.ButtonSend.Location = New System.Drawing.Point(812, 107)
        Me.ButtonSend.Name = "ButtonSend"
        Me.ButtonSend.Size = New System.Drawing.Size(175, 61)
        Me.ButtonSend.TabIndex = 4
        Me.ButtonSend.Text = "SEND"
        Me.ButtonSend.UseVisualStyleBackColor = True
        '
        'QuickText
        '
        Me.QuickText.BackColor = System.Drawing.SystemColors.Info
        Me.QuickText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.QuickText.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.QuickText.Location = New System.Drawing.Point(117, 107)
        Me.QuickText.Multiline = False
        Me.QuickText.Name = "QuickText"
        Me.QuickText.Size = New System.Drawing.Size(675, 61)
        Me.QuickText.TabIndex = 5
        Me.QuickText.Text = "ΑΜΕΣΟ ΜΗΝΥΜΑ"
        '
        'GroupKeypad2
        '
        Me.GroupKeypad2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.GroupKeypad2.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.GroupKeypad2.Location = New System.Drawing.Point(439, 187)
        Me.GroupKeypad2.Name = "GroupKeypad2"
        Me.GroupKeypad2.Size = New System.Drawing.Size(444, 325)
        Me.GroupKeypad2.TabIndex = 2
        Me.GroupKeypad2.TabStop = False
        Me.GroupKeypad2.Text = "Instructions 2"
        Me.GroupKeypad2.Visible = False
        '
        'ButtonSet1
        '
        Me.ButtonSet1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.ButtonSet1.Location = New System.Drawing.Point(29, 548)
        Me.ButtonSet1.Name = "ButtonSet1"
        Me.ButtonSet1.Size = New System.Drawing.Size(150, 40)
        Me.ButtonSet1.TabIndex = 11
        Me.ButtonSet1.Text = "Buttons SET 1"
        Me.ButtonSet1.UseVisualStyleBackColor = True
        '
        'ButtonSet2
        '
        Me.ButtonSet2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.ButtonSet2.Location = New System.Drawing.Point(196, 548)
        Me.ButtonSet2.Name = "ButtonSet2"
        Me.ButtonSet2.Size = New System.Drawing.Size(150, 40)
        Me.ButtonSet2.TabIndex = 12
        Me.ButtonSet2.Text = "Buttons SET 2"
        Me.ButtonSet2.UseVisualStyleBackColor = True
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.LabelVersion.Location = New System.Drawing.Point(617, 572)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(42, 13)
        Me.LabelVersion.TabIndex = 13
        Me.LabelVersion.Text = "Version"
        '
        'TimerResend
        '
        Me.TimerResend.Interval = 3000
        '
        'CheckBigFont
        '
        Me.CheckBigFont.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBigFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.CheckBigFont.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.CheckBigFont.Location = New System.Drawing.Point(29, 107)
        Me.CheckBigFont.Name = "CheckBigFont"
        Me.CheckBigFont.Size = New System.Drawing.Size(82, 62)
        Me.CheckBigFont.TabIndex = 14
        Me.CheckBigFont.Text = "Big Font"
        Me.CheckBigFont.UseVisualStyleBackColor = True
        '
        'FrmMobileScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.WindowText
        Me.ClientSize = New System.Drawing.Size(1024, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckBigFont)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.ButtonSend)
        Me.Controls.Add(Me.QuickText)
        Me.Controls.Add(Me.ButtonSet2)
        Me.Controls.Add(Me.ButtonSet1)
        Me.Controls.Add(Me.GroupKeypad2)
        Me.Controls.Add(Me.TextDisplay)
        Me.Controls.Add(Me.GroupKeypad)
        Me.Controls.Add(Me.ButtExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMobileScreen"
        Me.Text = "MobileScreen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtExit As System.Windows.Forms.Button
    Friend WithEvents GroupKeypad As System.Windows.Forms.GroupBox
    Friend WithEvents TextDisplay As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSend As System.Windows.Forms.Button
    Friend WithEvents QuickText As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupKeypad2 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSet1 As System.Windows.Forms.Button
    Friend WithEvents ButtonSet2 As System.Windows.Forms.Button
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents TimerResend As System.Windows.Forms.Timer
    Friend WithEvents CheckBigFont As System.Windows.Forms.CheckBox
End Class
