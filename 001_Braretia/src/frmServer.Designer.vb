<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServer))
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnStartPlaying = New System.Windows.Forms.Button()
        Me.lstClients = New System.Windows.Forms.ListBox()
        Me.btnStartCoding = New System.Windows.Forms.Button()
        Me.btnNaming = New System.Windows.Forms.Button()
        Me.btnTitleScreen = New System.Windows.Forms.Button()
        Me.lvwLeaderboard = New System.Windows.Forms.ListView()
        Me.colDummy = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRank = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStudent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colScore = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colWallsHit = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblTopPlayers = New System.Windows.Forms.Label()
        Me.lblFirstCoder = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnFakeData = New System.Windows.Forms.Button()
        Me.btnSetTeacher = New System.Windows.Forms.Button()
        Me.lblClock = New System.Windows.Forms.Label()
        Me.lblClientCount = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnShortenCountdown = New System.Windows.Forms.Button()
        Me.btnVolumeTest = New System.Windows.Forms.Button()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.txtPlayerName = New System.Windows.Forms.TextBox()
        Me.btnUnlockSwitch = New System.Windows.Forms.Button()
        Me.btnResetAll = New System.Windows.Forms.Button()
        Me.btnStartCountdown = New System.Windows.Forms.Button()
        Me.txtMinutes = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSchool = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnToggleExclusion = New System.Windows.Forms.Button()
        Me.lblCompletion = New System.Windows.Forms.Label()
        Me.pnlCodingResults = New System.Windows.Forms.Panel()
        Me.pnlCountdown = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTimeLeft = New System.Windows.Forms.Label()
        Me.CountdownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Clock = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.pnlCodingResults.SuspendLayout()
        Me.pnlCountdown.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLog.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtLog.ForeColor = System.Drawing.SystemColors.Menu
        Me.txtLog.Location = New System.Drawing.Point(6, 914)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.Size = New System.Drawing.Size(402, 136)
        Me.txtLog.TabIndex = 0
        '
        'btnStartPlaying
        '
        Me.btnStartPlaying.Enabled = False
        Me.btnStartPlaying.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartPlaying.Location = New System.Drawing.Point(26, 410)
        Me.btnStartPlaying.Name = "btnStartPlaying"
        Me.btnStartPlaying.Size = New System.Drawing.Size(124, 67)
        Me.btnStartPlaying.TabIndex = 1
        Me.btnStartPlaying.Text = "Start Playing"
        Me.btnStartPlaying.UseVisualStyleBackColor = True
        '
        'lstClients
        '
        Me.lstClients.BackColor = System.Drawing.SystemColors.Menu
        Me.lstClients.Font = New System.Drawing.Font("Consolas", 10.0!)
        Me.lstClients.FormattingEnabled = True
        Me.lstClients.ItemHeight = 15
        Me.lstClients.Location = New System.Drawing.Point(179, 202)
        Me.lstClients.Name = "lstClients"
        Me.lstClients.Size = New System.Drawing.Size(201, 484)
        Me.lstClients.TabIndex = 2
        '
        'btnStartCoding
        '
        Me.btnStartCoding.Enabled = False
        Me.btnStartCoding.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartCoding.Location = New System.Drawing.Point(26, 514)
        Me.btnStartCoding.Name = "btnStartCoding"
        Me.btnStartCoding.Size = New System.Drawing.Size(124, 67)
        Me.btnStartCoding.TabIndex = 3
        Me.btnStartCoding.Text = "Start Coding"
        Me.btnStartCoding.UseVisualStyleBackColor = True
        '
        'btnNaming
        '
        Me.btnNaming.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNaming.Location = New System.Drawing.Point(26, 306)
        Me.btnNaming.Name = "btnNaming"
        Me.btnNaming.Size = New System.Drawing.Size(124, 67)
        Me.btnNaming.TabIndex = 5
        Me.btnNaming.Text = "Naming Screen"
        Me.btnNaming.UseVisualStyleBackColor = True
        '
        'btnTitleScreen
        '
        Me.btnTitleScreen.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTitleScreen.Location = New System.Drawing.Point(26, 202)
        Me.btnTitleScreen.Name = "btnTitleScreen"
        Me.btnTitleScreen.Size = New System.Drawing.Size(124, 67)
        Me.btnTitleScreen.TabIndex = 4
        Me.btnTitleScreen.Text = "Title Screen"
        Me.btnTitleScreen.UseVisualStyleBackColor = True
        '
        'lvwLeaderboard
        '
        Me.lvwLeaderboard.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDummy, Me.colRank, Me.colStudent, Me.colScore, Me.colWallsHit})
        Me.lvwLeaderboard.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwLeaderboard.GridLines = True
        Me.lvwLeaderboard.Location = New System.Drawing.Point(578, 120)
        Me.lvwLeaderboard.Name = "lvwLeaderboard"
        Me.lvwLeaderboard.Size = New System.Drawing.Size(1200, 578)
        Me.lvwLeaderboard.TabIndex = 6
        Me.lvwLeaderboard.UseCompatibleStateImageBehavior = False
        Me.lvwLeaderboard.View = System.Windows.Forms.View.Details
        '
        'colDummy
        '
        Me.colDummy.DisplayIndex = 4
        Me.colDummy.Width = 0
        '
        'colRank
        '
        Me.colRank.DisplayIndex = 0
        Me.colRank.Text = "Rank"
        Me.colRank.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colRank.Width = 180
        '
        'colStudent
        '
        Me.colStudent.DisplayIndex = 1
        Me.colStudent.Text = "Name"
        Me.colStudent.Width = 610
        '
        'colScore
        '
        Me.colScore.DisplayIndex = 2
        Me.colScore.Text = "Score"
        Me.colScore.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colScore.Width = 226
        '
        'colWallsHit
        '
        Me.colWallsHit.DisplayIndex = 3
        Me.colWallsHit.Text = "Walls"
        Me.colWallsHit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colWallsHit.Width = 180
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(272, 836)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(108, 50)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit All"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblTopPlayers
        '
        Me.lblTopPlayers.AutoSize = True
        Me.lblTopPlayers.Font = New System.Drawing.Font("Calibri", 64.0!)
        Me.lblTopPlayers.Location = New System.Drawing.Point(560, 12)
        Me.lblTopPlayers.Name = "lblTopPlayers"
        Me.lblTopPlayers.Size = New System.Drawing.Size(458, 105)
        Me.lblTopPlayers.TabIndex = 8
        Me.lblTopPlayers.Text = "Top Players:"
        '
        'lblFirstCoder
        '
        Me.lblFirstCoder.AutoSize = True
        Me.lblFirstCoder.Font = New System.Drawing.Font("Calibri", 72.0!)
        Me.lblFirstCoder.Location = New System.Drawing.Point(43, 23)
        Me.lblFirstCoder.Name = "lblFirstCoder"
        Me.lblFirstCoder.Size = New System.Drawing.Size(497, 117)
        Me.lblFirstCoder.TabIndex = 9
        Me.lblFirstCoder.Text = "First Coder:"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GroupBox1.Controls.Add(Me.btnFakeData)
        Me.GroupBox1.Controls.Add(Me.btnSetTeacher)
        Me.GroupBox1.Controls.Add(Me.lblClock)
        Me.GroupBox1.Controls.Add(Me.lblClientCount)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnShortenCountdown)
        Me.GroupBox1.Controls.Add(Me.btnVolumeTest)
        Me.GroupBox1.Controls.Add(Me.btnRename)
        Me.GroupBox1.Controls.Add(Me.txtPlayerName)
        Me.GroupBox1.Controls.Add(Me.btnUnlockSwitch)
        Me.GroupBox1.Controls.Add(Me.btnResetAll)
        Me.GroupBox1.Controls.Add(Me.btnStartCountdown)
        Me.GroupBox1.Controls.Add(Me.txtMinutes)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSchool)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnToggleExclusion)
        Me.GroupBox1.Controls.Add(Me.btnTitleScreen)
        Me.GroupBox1.Controls.Add(Me.btnStartPlaying)
        Me.GroupBox1.Controls.Add(Me.btnStartCoding)
        Me.GroupBox1.Controls.Add(Me.btnExit)
        Me.GroupBox1.Controls.Add(Me.txtLog)
        Me.GroupBox1.Controls.Add(Me.btnNaming)
        Me.GroupBox1.Controls.Add(Me.lstClients)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(414, 1056)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Master Control Panel"
        '
        'btnFakeData
        '
        Me.btnFakeData.Location = New System.Drawing.Point(204, 602)
        Me.btnFakeData.Name = "btnFakeData"
        Me.btnFakeData.Size = New System.Drawing.Size(155, 66)
        Me.btnFakeData.TabIndex = 24
        Me.btnFakeData.Text = "Generate Fake Data"
        Me.btnFakeData.UseVisualStyleBackColor = True
        Me.btnFakeData.Visible = False
        '
        'btnSetTeacher
        '
        Me.btnSetTeacher.Location = New System.Drawing.Point(284, 700)
        Me.btnSetTeacher.Name = "btnSetTeacher"
        Me.btnSetTeacher.Size = New System.Drawing.Size(96, 50)
        Me.btnSetTeacher.TabIndex = 23
        Me.btnSetTeacher.Text = "Set Teacher"
        Me.btnSetTeacher.UseVisualStyleBackColor = True
        '
        'lblClock
        '
        Me.lblClock.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClock.Location = New System.Drawing.Point(140, 836)
        Me.lblClock.Name = "lblClock"
        Me.lblClock.Size = New System.Drawing.Size(126, 50)
        Me.lblClock.TabIndex = 22
        Me.lblClock.Text = "Clock"
        Me.lblClock.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblClientCount
        '
        Me.lblClientCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClientCount.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientCount.ForeColor = System.Drawing.Color.Black
        Me.lblClientCount.Location = New System.Drawing.Point(23, 765)
        Me.lblClientCount.Name = "lblClientCount"
        Me.lblClientCount.Size = New System.Drawing.Size(127, 28)
        Me.lblClientCount.TabIndex = 21
        Me.lblClientCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(23, 727)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 37)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Player count:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(studen" &
    "ts / total)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnShortenCountdown
        '
        Me.btnShortenCountdown.Enabled = False
        Me.btnShortenCountdown.Location = New System.Drawing.Point(330, 97)
        Me.btnShortenCountdown.Name = "btnShortenCountdown"
        Me.btnShortenCountdown.Size = New System.Drawing.Size(50, 50)
        Me.btnShortenCountdown.TabIndex = 19
        Me.btnShortenCountdown.Text = "-20s"
        Me.btnShortenCountdown.UseVisualStyleBackColor = True
        '
        'btnVolumeTest
        '
        Me.btnVolumeTest.Location = New System.Drawing.Point(26, 97)
        Me.btnVolumeTest.Name = "btnVolumeTest"
        Me.btnVolumeTest.Size = New System.Drawing.Size(62, 50)
        Me.btnVolumeTest.TabIndex = 18
        Me.btnVolumeTest.Text = "Volume" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Test"
        Me.btnVolumeTest.UseVisualStyleBackColor = True
        '
        'btnRename
        '
        Me.btnRename.Location = New System.Drawing.Point(308, 768)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(72, 25)
        Me.btnRename.TabIndex = 17
        Me.btnRename.Text = "Rename"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'txtPlayerName
        '
        Me.txtPlayerName.BackColor = System.Drawing.SystemColors.Menu
        Me.txtPlayerName.Location = New System.Drawing.Point(179, 769)
        Me.txtPlayerName.Name = "txtPlayerName"
        Me.txtPlayerName.Size = New System.Drawing.Size(123, 23)
        Me.txtPlayerName.TabIndex = 16
        '
        'btnUnlockSwitch
        '
        Me.btnUnlockSwitch.Enabled = False
        Me.btnUnlockSwitch.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnlockSwitch.Location = New System.Drawing.Point(26, 618)
        Me.btnUnlockSwitch.Name = "btnUnlockSwitch"
        Me.btnUnlockSwitch.Size = New System.Drawing.Size(124, 67)
        Me.btnUnlockSwitch.TabIndex = 15
        Me.btnUnlockSwitch.Text = "Unlock Switch"
        Me.btnUnlockSwitch.UseVisualStyleBackColor = True
        '
        'btnResetAll
        '
        Me.btnResetAll.Enabled = False
        Me.btnResetAll.Location = New System.Drawing.Point(26, 836)
        Me.btnResetAll.Name = "btnResetAll"
        Me.btnResetAll.Size = New System.Drawing.Size(108, 50)
        Me.btnResetAll.TabIndex = 14
        Me.btnResetAll.Text = "Reset All"
        Me.btnResetAll.UseVisualStyleBackColor = True
        '
        'btnStartCountdown
        '
        Me.btnStartCountdown.Enabled = False
        Me.btnStartCountdown.Location = New System.Drawing.Point(237, 97)
        Me.btnStartCountdown.Name = "btnStartCountdown"
        Me.btnStartCountdown.Size = New System.Drawing.Size(87, 50)
        Me.btnStartCountdown.TabIndex = 13
        Me.btnStartCountdown.Text = "Start Countdown"
        Me.btnStartCountdown.UseVisualStyleBackColor = True
        '
        'txtMinutes
        '
        Me.txtMinutes.BackColor = System.Drawing.SystemColors.Menu
        Me.txtMinutes.Enabled = False
        Me.txtMinutes.Location = New System.Drawing.Point(179, 124)
        Me.txtMinutes.Name = "txtMinutes"
        Me.txtMinutes.Size = New System.Drawing.Size(52, 23)
        Me.txtMinutes.TabIndex = 12
        Me.txtMinutes.Text = "7"
        Me.txtMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(176, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Minutes:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSchool
        '
        Me.txtSchool.BackColor = System.Drawing.SystemColors.Menu
        Me.txtSchool.Location = New System.Drawing.Point(76, 40)
        Me.txtSchool.Name = "txtSchool"
        Me.txtSchool.Size = New System.Drawing.Size(304, 23)
        Me.txtSchool.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "School:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnToggleExclusion
        '
        Me.btnToggleExclusion.Location = New System.Drawing.Point(179, 700)
        Me.btnToggleExclusion.Name = "btnToggleExclusion"
        Me.btnToggleExclusion.Size = New System.Drawing.Size(96, 50)
        Me.btnToggleExclusion.TabIndex = 8
        Me.btnToggleExclusion.Text = "Toggle Exclusion"
        Me.btnToggleExclusion.UseVisualStyleBackColor = True
        '
        'lblCompletion
        '
        Me.lblCompletion.AutoSize = True
        Me.lblCompletion.Font = New System.Drawing.Font("Calibri", 56.0!)
        Me.lblCompletion.Location = New System.Drawing.Point(43, 154)
        Me.lblCompletion.Name = "lblCompletion"
        Me.lblCompletion.Size = New System.Drawing.Size(581, 91)
        Me.lblCompletion.TabIndex = 11
        Me.lblCompletion.Text = "Class Completion:"
        '
        'pnlCodingResults
        '
        Me.pnlCodingResults.Controls.Add(Me.lblCompletion)
        Me.pnlCodingResults.Controls.Add(Me.lblFirstCoder)
        Me.pnlCodingResults.Location = New System.Drawing.Point(561, 739)
        Me.pnlCodingResults.Name = "pnlCodingResults"
        Me.pnlCodingResults.Size = New System.Drawing.Size(1259, 329)
        Me.pnlCodingResults.TabIndex = 12
        Me.pnlCodingResults.Visible = False
        '
        'pnlCountdown
        '
        Me.pnlCountdown.Controls.Add(Me.Label1)
        Me.pnlCountdown.Controls.Add(Me.lblTimeLeft)
        Me.pnlCountdown.Location = New System.Drawing.Point(561, 739)
        Me.pnlCountdown.Name = "pnlCountdown"
        Me.pnlCountdown.Size = New System.Drawing.Size(1259, 329)
        Me.pnlCountdown.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Calibri", 60.0!)
        Me.Label1.Location = New System.Drawing.Point(254, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 194)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Left:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblTimeLeft
        '
        Me.lblTimeLeft.AutoSize = True
        Me.lblTimeLeft.Font = New System.Drawing.Font("Calibri", 200.0!)
        Me.lblTimeLeft.Location = New System.Drawing.Point(447, -16)
        Me.lblTimeLeft.Name = "lblTimeLeft"
        Me.lblTimeLeft.Size = New System.Drawing.Size(441, 326)
        Me.lblTimeLeft.TabIndex = 0
        Me.lblTimeLeft.Text = "   ?"
        '
        'CountdownTimer
        '
        Me.CountdownTimer.Interval = 1000
        '
        'Clock
        '
        Me.Clock.Interval = 5000
        '
        'frmServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1920, 1080)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTopPlayers)
        Me.Controls.Add(Me.lvwLeaderboard)
        Me.Controls.Add(Me.pnlCodingResults)
        Me.Controls.Add(Me.pnlCountdown)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(2560, 0)
        Me.Name = "frmServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MCP"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlCodingResults.ResumeLayout(False)
        Me.pnlCodingResults.PerformLayout()
        Me.pnlCountdown.ResumeLayout(False)
        Me.pnlCountdown.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents btnStartPlaying As System.Windows.Forms.Button
    Friend WithEvents lstClients As System.Windows.Forms.ListBox
    Friend WithEvents btnStartCoding As System.Windows.Forms.Button
    Friend WithEvents btnNaming As System.Windows.Forms.Button
    Friend WithEvents btnTitleScreen As System.Windows.Forms.Button
    Friend WithEvents lvwLeaderboard As System.Windows.Forms.ListView
    Friend WithEvents colStudent As System.Windows.Forms.ColumnHeader
    Friend WithEvents colScore As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRank As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblTopPlayers As System.Windows.Forms.Label
    Friend WithEvents lblFirstCoder As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnToggleExclusion As System.Windows.Forms.Button
    Friend WithEvents lblCompletion As System.Windows.Forms.Label
    Friend WithEvents txtSchool As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnStartCountdown As System.Windows.Forms.Button
    Friend WithEvents txtMinutes As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlCodingResults As System.Windows.Forms.Panel
    Friend WithEvents pnlCountdown As System.Windows.Forms.Panel
    Friend WithEvents lblTimeLeft As System.Windows.Forms.Label
    Friend WithEvents CountdownTimer As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnResetAll As System.Windows.Forms.Button
    Friend WithEvents btnUnlockSwitch As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents txtPlayerName As System.Windows.Forms.TextBox
    Friend WithEvents btnVolumeTest As System.Windows.Forms.Button
    Friend WithEvents btnShortenCountdown As System.Windows.Forms.Button
    Friend WithEvents lblClientCount As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents colWallsHit As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblClock As System.Windows.Forms.Label
    Friend WithEvents Clock As System.Windows.Forms.Timer
    Friend WithEvents btnSetTeacher As System.Windows.Forms.Button
    Friend WithEvents btnFakeData As System.Windows.Forms.Button
    Friend WithEvents colDummy As ColumnHeader
End Class
