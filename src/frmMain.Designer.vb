Partial Class frmMain
    Inherits System.Windows.Forms.Form

Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
        If Not (components Is Nothing) Then
            components.Dispose()
        End If
    End If
    MyBase.Dispose(disposing)
End Sub

Private components As System.ComponentModel.IContainer

Friend WithEvents grpAnimations As System.Windows.Forms.GroupBox
Friend WithEvents chkPlaySnd As System.Windows.Forms.CheckBox
Friend WithEvents chkStopBeforeAnimation As System.Windows.Forms.CheckBox
Friend WithEvents btnPlay As System.Windows.Forms.Button
Friend WithEvents btnStop As System.Windows.Forms.Button
Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
Friend WithEvents mnuAuthor As System.Windows.Forms.MenuItem
Friend WithEvents grpPosition As System.Windows.Forms.GroupBox
Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
Friend WithEvents lblPositionX As System.Windows.Forms.Label
Friend WithEvents Agent As AxAgentObjects.AxAgent
Friend WithEvents grpSpeech As System.Windows.Forms.GroupBox
Friend WithEvents txtPositionX As System.Windows.Forms.TextBox
Friend WithEvents txtSpeech As System.Windows.Forms.TextBox
Friend WithEvents txtPositionY As System.Windows.Forms.TextBox
Friend WithEvents btnSpeak As System.Windows.Forms.Button
Friend WithEvents lblPositionY As System.Windows.Forms.Label
Friend WithEvents btnMove As System.Windows.Forms.Button
Friend WithEvents lstAnimations As System.Windows.Forms.ListBox
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
    Me.grpAnimations = New System.Windows.Forms.GroupBox()
    Me.chkStopBeforeAnimation = New System.Windows.Forms.CheckBox()
    Me.chkPlaySnd = New System.Windows.Forms.CheckBox()
    Me.lstAnimations = New System.Windows.Forms.ListBox()
    Me.btnPlay = New System.Windows.Forms.Button()
    Me.btnStop = New System.Windows.Forms.Button()
    Me.MainMenu = New System.Windows.Forms.MainMenu()
    Me.mnuFile = New System.Windows.Forms.MenuItem()
    Me.mnuOpen = New System.Windows.Forms.MenuItem()
    Me.mnuHelp = New System.Windows.Forms.MenuItem()
    Me.mnuAuthor = New System.Windows.Forms.MenuItem()
    Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
    Me.Agent = New AxAgentObjects.AxAgent()
    Me.grpSpeech = New System.Windows.Forms.GroupBox()
    Me.txtSpeech = New System.Windows.Forms.TextBox()
    Me.btnSpeak = New System.Windows.Forms.Button()
    Me.grpPosition = New System.Windows.Forms.GroupBox()
    Me.txtPositionY = New System.Windows.Forms.TextBox()
    Me.lblPositionY = New System.Windows.Forms.Label()
    Me.txtPositionX = New System.Windows.Forms.TextBox()
    Me.lblPositionX = New System.Windows.Forms.Label()
    Me.btnMove = New System.Windows.Forms.Button()
    Me.grpAnimations.SuspendLayout()
    CType(Me.Agent, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpSpeech.SuspendLayout()
    Me.grpPosition.SuspendLayout()
    Me.SuspendLayout()
    '
    'grpAnimations
    '
    Me.grpAnimations.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkStopBeforeAnimation, Me.chkPlaySnd, Me.lstAnimations})
    Me.grpAnimations.Location = New System.Drawing.Point(8, 8)
    Me.grpAnimations.Name = "grpAnimations"
    Me.grpAnimations.Size = New System.Drawing.Size(280, 184)
    Me.grpAnimations.TabIndex = 0
    Me.grpAnimations.TabStop = False
    Me.grpAnimations.Text = "Анимации"
    '
    'chkStopBeforeAnimation
    '
    Me.chkStopBeforeAnimation.Checked = True
    Me.chkStopBeforeAnimation.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkStopBeforeAnimation.Enabled = False
    Me.chkStopBeforeAnimation.Location = New System.Drawing.Point(8, 160)
    Me.chkStopBeforeAnimation.Name = "chkStopBeforeAnimation"
    Me.chkStopBeforeAnimation.Size = New System.Drawing.Size(264, 16)
    Me.chkStopBeforeAnimation.TabIndex = 2
    Me.chkStopBeforeAnimation.Text = "Остановить перед следующей анимацией"
    '
    'chkPlaySnd
    '
    Me.chkPlaySnd.Checked = True
    Me.chkPlaySnd.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkPlaySnd.Enabled = False
    Me.chkPlaySnd.Location = New System.Drawing.Point(8, 144)
    Me.chkPlaySnd.Name = "chkPlaySnd"
    Me.chkPlaySnd.Size = New System.Drawing.Size(264, 16)
    Me.chkPlaySnd.TabIndex = 1
    Me.chkPlaySnd.Text = "Проигрывать звуковые эффекты"
    '
    'lstAnimations
    '
    Me.lstAnimations.Enabled = False
    Me.lstAnimations.Location = New System.Drawing.Point(8, 16)
    Me.lstAnimations.Name = "lstAnimations"
    Me.lstAnimations.Size = New System.Drawing.Size(264, 121)
    Me.lstAnimations.Sorted = True
    Me.lstAnimations.TabIndex = 0
    '
    'btnPlay
    '
    Me.btnPlay.Enabled = False
    Me.btnPlay.Location = New System.Drawing.Point(296, 16)
    Me.btnPlay.Name = "btnPlay"
    Me.btnPlay.Size = New System.Drawing.Size(56, 24)
    Me.btnPlay.TabIndex = 1
    Me.btnPlay.Text = "Play"
    '
    'btnStop
    '
    Me.btnStop.Enabled = False
    Me.btnStop.Location = New System.Drawing.Point(296, 48)
    Me.btnStop.Name = "btnStop"
    Me.btnStop.Size = New System.Drawing.Size(56, 24)
    Me.btnStop.TabIndex = 2
    Me.btnStop.Text = "Stop"
    '
    'MainMenu
    '
    Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuHelp})
    '
    'mnuFile
    '
    Me.mnuFile.Index = 0
    Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpen})
    Me.mnuFile.Text = "Файл"
    '
    'mnuOpen
    '
    Me.mnuOpen.Index = 0
    Me.mnuOpen.Text = "Открыть"
    '
    'mnuHelp
    '
    Me.mnuHelp.Index = 1
    Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAuthor})
    Me.mnuHelp.Text = "Справка"
    '
    'mnuAuthor
    '
    Me.mnuAuthor.Index = 0
    Me.mnuAuthor.Text = "Об авторе"
    '
    'Agent
    '
    Me.Agent.Enabled = True
    Me.Agent.Location = New System.Drawing.Point(296, 80)
    Me.Agent.Name = "Agent"
    Me.Agent.OcxState = CType(resources.GetObject("Agent.OcxState"), System.Windows.Forms.AxHost.State)
    Me.Agent.Size = New System.Drawing.Size(32, 32)
    Me.Agent.TabIndex = 3
    '
    'grpSpeech
    '
    Me.grpSpeech.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtSpeech})
    Me.grpSpeech.Location = New System.Drawing.Point(8, 192)
    Me.grpSpeech.Name = "grpSpeech"
    Me.grpSpeech.Size = New System.Drawing.Size(280, 88)
    Me.grpSpeech.TabIndex = 4
    Me.grpSpeech.TabStop = False
    Me.grpSpeech.Text = "Речь"
    '
    'txtSpeech
    '
    Me.txtSpeech.Enabled = False
    Me.txtSpeech.Location = New System.Drawing.Point(8, 16)
    Me.txtSpeech.Multiline = True
    Me.txtSpeech.Name = "txtSpeech"
    Me.txtSpeech.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtSpeech.Size = New System.Drawing.Size(264, 64)
    Me.txtSpeech.TabIndex = 0
    Me.txtSpeech.Text = ""
    '
    'btnSpeak
    '
    Me.btnSpeak.Enabled = False
    Me.btnSpeak.Location = New System.Drawing.Point(296, 200)
    Me.btnSpeak.Name = "btnSpeak"
    Me.btnSpeak.Size = New System.Drawing.Size(56, 24)
    Me.btnSpeak.TabIndex = 5
    Me.btnSpeak.Text = "Сказать"
    '
    'grpPosition
    '
    Me.grpPosition.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtPositionY, Me.lblPositionY, Me.txtPositionX, Me.lblPositionX})
    Me.grpPosition.Location = New System.Drawing.Point(8, 280)
    Me.grpPosition.Name = "grpPosition"
    Me.grpPosition.Size = New System.Drawing.Size(280, 48)
    Me.grpPosition.TabIndex = 6
    Me.grpPosition.TabStop = False
    Me.grpPosition.Text = "Расположение"
    '
    'txtPositionY
    '
    Me.txtPositionY.Enabled = False
    Me.txtPositionY.Location = New System.Drawing.Point(128, 16)
    Me.txtPositionY.Name = "txtPositionY"
    Me.txtPositionY.Size = New System.Drawing.Size(48, 20)
    Me.txtPositionY.TabIndex = 3
    Me.txtPositionY.Text = ""
    '
    'lblPositionY
    '
    Me.lblPositionY.Location = New System.Drawing.Point(104, 16)
    Me.lblPositionY.Name = "lblPositionY"
    Me.lblPositionY.Size = New System.Drawing.Size(24, 16)
    Me.lblPositionY.TabIndex = 2
    Me.lblPositionY.Text = "Y:"
    '
    'txtPositionX
    '
    Me.txtPositionX.Enabled = False
    Me.txtPositionX.Location = New System.Drawing.Point(32, 16)
    Me.txtPositionX.Name = "txtPositionX"
    Me.txtPositionX.Size = New System.Drawing.Size(48, 20)
    Me.txtPositionX.TabIndex = 1
    Me.txtPositionX.Text = ""
    '
    'lblPositionX
    '
    Me.lblPositionX.Location = New System.Drawing.Point(8, 16)
    Me.lblPositionX.Name = "lblPositionX"
    Me.lblPositionX.Size = New System.Drawing.Size(24, 16)
    Me.lblPositionX.TabIndex = 0
    Me.lblPositionX.Text = "X:"
    '
    'btnMove
    '
    Me.btnMove.Enabled = False
    Me.btnMove.Location = New System.Drawing.Point(296, 288)
    Me.btnMove.Name = "btnMove"
    Me.btnMove.Size = New System.Drawing.Size(56, 24)
    Me.btnMove.TabIndex = 7
    Me.btnMove.Text = "Идти!"
    '
    'frmMain
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(360, 337)
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnMove, Me.grpPosition, Me.btnSpeak, Me.grpSpeech, Me.Agent, Me.btnStop, Me.btnPlay, Me.grpAnimations})
    Me.Menu = Me.MainMenu
    Me.Name = "frmMain"
    Me.Text = "AgentSample (by PelroLin)"
    Me.grpAnimations.ResumeLayout(False)
    CType(Me.Agent, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpSpeech.ResumeLayout(False)
    Me.grpPosition.ResumeLayout(False)
    Me.ResumeLayout(False)

End Sub

End Class
