<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMain))
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ComboServer = New System.Windows.Forms.ComboBox()
        Me.TimerScanServer = New System.Windows.Forms.Timer(Me.components)
        Me.ComboSport = New System.Windows.Forms.ComboBox()
        Me.ButtonTest = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SimulatorDisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MobileScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripUSB = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.OnlyLiveChk = New System.Windows.Forms.CheckBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CheckRssEnable = New System.Windows.Forms.CheckBox()
        Me.BackgroundWorkerFTDI = New System.ComponentModel.BackgroundWorker()
        Me.TimerFTDI = New System.Windows.Forms.Timer(Me.components)
        Me.CheckMobile = New System.Windows.Forms.CheckBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Location = New System.Drawing.Point(3, 49)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(595, 186)
        Me.ListBox1.TabIndex = 0
        '
        'ComboServer
        '
        Me.ComboServer.FormattingEnabled = True
        Me.ComboServer.Items.AddRange(New Object() {"ScoresPro", "StoiximaGr", "OPAP News", "News", "ForEx"})
        Me.ComboServer.Location = New System.Drawing.Point(625, 101)
        Me.ComboServer.Name = "ComboServer"
        Me.ComboServer.Size = New System.Drawing.Size(147, 21)
        Me.ComboServer.TabIndex = 1
        Me.ComboServer.Text = "Choose Server"
        '
        'TimerScanServer
        '
        Me.TimerScanServer.Enabled = True
        Me.TimerScanServer.Interval = 1000
        '
        'ComboSport
        '
        Me.ComboSport.FormattingEnabled = True
        Me.ComboSport.Items.AddRange(New Object() {"Soccer", "Basket Ball", "Tennis"})
        Me.ComboSport.Location = New System.Drawing.Point(626, 141)
        Me.ComboSport.Name = "ComboSport"
        Me.ComboSport.Size = New System.Drawing.Size(147, 21)
        Me.ComboSport.TabIndex = 2
        Me.ComboSport.Text = "Choose Sport"
        '
        'ButtonTest
        '
        Me.ButtonTest.Location = New System.Drawing.Point(690, 406)
        Me.ButtonTest.Name = "ButtonTest"
        Me.ButtonTest.Size = New System.Drawing.Size(81, 25)
        Me.ButtonTest.TabIndex = 4
        Me.ButtonTest.Text = "Test"
        Me.ButtonTest.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 224)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(595, 154)
        Me.WebBrowser1.TabIndex = 5
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SimulatorDisplayToolStripMenuItem, Me.MobileScreenToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SimulatorDisplayToolStripMenuItem
        '
        Me.SimulatorDisplayToolStripMenuItem.Name = "SimulatorDisplayToolStripMenuItem"
        Me.SimulatorDisplayToolStripMenuItem.Size = New System.Drawing.Size(111, 20)
        Me.SimulatorDisplayToolStripMenuItem.Text = "Simulator Display"
        '
        'MobileScreenToolStripMenuItem
        '
        Me.MobileScreenToolStripMenuItem.Name = "MobileScreenToolStripMenuItem"
        Me.MobileScreenToolStripMenuItem.Size = New System.Drawing.Size(94, 20)
        Me.MobileScreenToolStripMenuItem.Text = "Mobile Screen"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(3, 254)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox1.Size = New System.Drawing.Size(595, 177)
        Me.TextBox1.TabIndex = 7
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripUSB, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 439)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripUSB
        '
        Me.ToolStripUSB.Image = My.Resources.Resources.ledCornerGray
        Me.ToolStripUSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUSB.Name = "ToolStripUSB"
        Me.ToolStripUSB.Size = New System.Drawing.Size(50, 17)
        Me.ToolStripUSB.Text = "USB"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(13, 17)
        Me.ToolStripStatusLabel2.Text = "  "
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(13, 17)
        Me.ToolStripStatusLabel.Text = ".."
        '
        'BackgroundWorker1
        '
        '
        'OnlyLiveChk
        '
        Me.OnlyLiveChk.AutoSize = True
        Me.OnlyLiveChk.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OnlyLiveChk.Location = New System.Drawing.Point(703, 177)
        Me.OnlyLiveChk.Name = "OnlyLiveChk"
        Me.OnlyLiveChk.Size = New System.Drawing.Size(70, 17)
        Me.OnlyLiveChk.TabIndex = 10
        Me.OnlyLiveChk.Text = "Only Live"
        Me.OnlyLiveChk.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 31)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(35, 15)
        Me.TitleLabel.TabIndex = 11
        Me.TitleLabel.Text = "Title"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.VB_logo
        Me.PictureBox1.Location = New System.Drawing.Point(691, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(80, 19)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'CheckRssEnable
        '
        Me.CheckRssEnable.AutoSize = True
        Me.CheckRssEnable.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckRssEnable.Location = New System.Drawing.Point(687, 68)
        Me.CheckRssEnable.Name = "CheckRssEnable"
        Me.CheckRssEnable.Size = New System.Drawing.Size(84, 17)
        Me.CheckRssEnable.TabIndex = 12
        Me.CheckRssEnable.Text = "RSS Enable"
        Me.CheckRssEnable.UseVisualStyleBackColor = True
        '
        'BackgroundWorkerFTDI
        '
        '
        'TimerFTDI
        '
        Me.TimerFTDI.Enabled = True
        Me.TimerFTDI.Interval = 1000
        '
        'CheckMobile
        '
        Me.CheckMobile.AutoSize = True
        Me.CheckMobile.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckMobile.Location = New System.Drawing.Point(514, 27)
        Me.CheckMobile.Name = "CheckMobile"
        Me.CheckMobile.Size = New System.Drawing.Size(96, 17)
        Me.CheckMobile.TabIndex = 13
        Me.CheckMobile.Text = "Mobile StartUp"
        Me.CheckMobile.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(649, 354)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(121, 20)
        Me.TextBox2.TabIndex = 14
        '
        'FrMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.CheckMobile)
        Me.Controls.Add(Me.CheckRssEnable)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.OnlyLiveChk)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.ButtonTest)
        Me.Controls.Add(Me.ComboSport)
        Me.Controls.Add(Me.ComboServer)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrMain"
        Me.Text = "Live Display"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ComboServer As System.Windows.Forms.ComboBox
    Friend WithEvents TimerScanServer As System.Windows.Forms.Timer
    Friend WithEvents ComboSport As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonTest As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SimulatorDisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripUSB As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents OnlyLiveChk As System.Windows.Forms.CheckBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents MobileScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckRssEnable As System.Windows.Forms.CheckBox
    Friend WithEvents BackgroundWorkerFTDI As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimerFTDI As System.Windows.Forms.Timer
    Friend WithEvents CheckMobile As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
End Class
