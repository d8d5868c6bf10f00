Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TimeKeeper As System.Windows.Forms.Timer
    Friend WithEvents lblTimeLeft As System.Windows.Forms.Label
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents tcRun As System.Windows.Forms.ToolBarButton
    Friend WithEvents tcShowComp As System.Windows.Forms.ToolBarButton
    Friend WithEvents tcSetSize As System.Windows.Forms.ToolBarButton
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents m44 As System.Windows.Forms.MenuItem
    Friend WithEvents m55 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mRun As System.Windows.Forms.MenuItem
    Friend WithEvents imgToolBar As System.Windows.Forms.ImageList
    Friend WithEvents tSearchText As System.Windows.Forms.TextBox
    Friend WithEvents rtfGuesses As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mShowCompi As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents tDictLookup As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PathTimer As System.Windows.Forms.Timer
    Friend WithEvents tcPause As System.Windows.Forms.ToolBarButton
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAddWord As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPause As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBrowseWords As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoreTime As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuManagePlayers As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHiScores As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tWord As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.TimeKeeper = New System.Windows.Forms.Timer(Me.components)
        Me.lblTimeLeft = New System.Windows.Forms.Label
        Me.tbMain = New System.Windows.Forms.ToolBar
        Me.tcRun = New System.Windows.Forms.ToolBarButton
        Me.tcPause = New System.Windows.Forms.ToolBarButton
        Me.tcShowComp = New System.Windows.Forms.ToolBarButton
        Me.tcSetSize = New System.Windows.Forms.ToolBarButton
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.m44 = New System.Windows.Forms.MenuItem
        Me.m55 = New System.Windows.Forms.MenuItem
        Me.imgToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mRun = New System.Windows.Forms.MenuItem
        Me.mShowCompi = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuPause = New System.Windows.Forms.MenuItem
        Me.mnuMoreTime = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuBrowseWords = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuManagePlayers = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuHiScores = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.tSearchText = New System.Windows.Forms.TextBox
        Me.rtfGuesses = New System.Windows.Forms.RichTextBox
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.mnuAddWord = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.tDictLookup = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.PathTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tWord = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTimeLeft
        '
        Me.lblTimeLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTimeLeft.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblTimeLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeLeft.Location = New System.Drawing.Point(0, 363)
        Me.lblTimeLeft.Name = "lblTimeLeft"
        Me.lblTimeLeft.Size = New System.Drawing.Size(442, 32)
        Me.lblTimeLeft.TabIndex = 1
        '
        'tbMain
        '
        Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tcRun, Me.tcPause, Me.tcShowComp, Me.tcSetSize})
        Me.tbMain.ButtonSize = New System.Drawing.Size(25, 25)
        Me.tbMain.DropDownArrows = True
        Me.tbMain.ImageList = Me.imgToolBar
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.ShowToolTips = True
        Me.tbMain.Size = New System.Drawing.Size(442, 32)
        Me.tbMain.TabIndex = 3
        '
        'tcRun
        '
        Me.tcRun.ImageIndex = 0
        Me.tcRun.Tag = "Run"
        Me.tcRun.ToolTipText = "Play the game"
        '
        'tcPause
        '
        Me.tcPause.ImageIndex = 3
        Me.tcPause.Tag = "Pause"
        Me.tcPause.ToolTipText = "Pause the game"
        '
        'tcShowComp
        '
        Me.tcShowComp.ImageIndex = 1
        Me.tcShowComp.Tag = "ShowComp"
        Me.tcShowComp.ToolTipText = "Show Computer Answers"
        '
        'tcSetSize
        '
        Me.tcSetSize.DropDownMenu = Me.ContextMenu1
        Me.tcSetSize.ImageIndex = 2
        Me.tcSetSize.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tcSetSize.Tag = "GridSize"
        Me.tcSetSize.ToolTipText = "Set Size of the Grid"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.m44, Me.m55})
        '
        'm44
        '
        Me.m44.Index = 0
        Me.m44.Text = "4 x 4"
        '
        'm55
        '
        Me.m55.Index = 1
        Me.m55.Text = "5 x 5"
        '
        'imgToolBar
        '
        Me.imgToolBar.ImageSize = New System.Drawing.Size(20, 20)
        Me.imgToolBar.ImageStream = CType(resources.GetObject("imgToolBar.ImageStream"), Windows.Forms.ImageListStreamer)
        Me.imgToolBar.TransparentColor = System.Drawing.SystemColors.Control
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mRun, Me.mShowCompi, Me.MenuItem2, Me.mnuPause, Me.mnuMoreTime})
        Me.MenuItem1.Text = "&Game"
        '
        'mRun
        '
        Me.mRun.Index = 0
        Me.mRun.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mRun.Text = "&Play"
        '
        'mShowCompi
        '
        Me.mShowCompi.Index = 1
        Me.mShowCompi.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.mShowCompi.Text = "&Show Compi words"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.MenuItem2.Text = "&Test"
        Me.MenuItem2.Visible = False
        '
        'mnuPause
        '
        Me.mnuPause.Index = 3
        Me.mnuPause.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuPause.Text = "Pau&se"
        '
        'mnuMoreTime
        '
        Me.mnuMoreTime.Index = 4
        Me.mnuMoreTime.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.mnuMoreTime.Text = "More &Time"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBrowseWords})
        Me.MenuItem3.Text = "&Wordlist"
        '
        'mnuBrowseWords
        '
        Me.mnuBrowseWords.Index = 0
        Me.mnuBrowseWords.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.mnuBrowseWords.Text = "&Browse"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuManagePlayers})
        Me.MenuItem4.Text = "P&layers"
        '
        'mnuManagePlayers
        '
        Me.mnuManagePlayers.Index = 0
        Me.mnuManagePlayers.Text = "&Manage"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHiScores})
        Me.MenuItem5.Text = "&Statistics"
        '
        'mnuHiScores
        '
        Me.mnuHiScores.Index = 0
        Me.mnuHiScores.Text = "&High Scores"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelp, Me.mnuAbout})
        Me.MenuItem6.Text = "&Help"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 0
        Me.mnuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 1
        Me.mnuAbout.Text = "&About"
        '
        'tSearchText
        '
        Me.tSearchText.Location = New System.Drawing.Point(224, 8)
        Me.tSearchText.Name = "tSearchText"
        Me.tSearchText.Size = New System.Drawing.Size(88, 20)
        Me.tSearchText.TabIndex = 4
        Me.tSearchText.Text = ""
        '
        'rtfGuesses
        '
        Me.rtfGuesses.AutoWordSelection = True
        Me.rtfGuesses.BackColor = System.Drawing.SystemColors.Info
        Me.rtfGuesses.ContextMenu = Me.ContextMenu2
        Me.rtfGuesses.DetectUrls = False
        Me.rtfGuesses.Dock = System.Windows.Forms.DockStyle.Right
        Me.rtfGuesses.Location = New System.Drawing.Point(274, 32)
        Me.rtfGuesses.Name = "rtfGuesses"
        Me.rtfGuesses.ReadOnly = True
        Me.rtfGuesses.Size = New System.Drawing.Size(168, 333)
        Me.rtfGuesses.TabIndex = 5
        Me.rtfGuesses.TabStop = False
        Me.rtfGuesses.Text = ""
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddWord})
        '
        'mnuAddWord
        '
        Me.mnuAddWord.Index = 0
        Me.mnuAddWord.Text = "&Add to dictionary"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(184, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Check"
        '
        'tDictLookup
        '
        Me.tDictLookup.Location = New System.Drawing.Point(352, 8)
        Me.tDictLookup.Name = "tDictLookup"
        Me.tDictLookup.Size = New System.Drawing.Size(88, 20)
        Me.tDictLookup.TabIndex = 7
        Me.tDictLookup.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(320, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Web"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tWord)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(274, 28)
        Me.Panel1.TabIndex = 10
        '
        'tWord
        '
        Me.tWord.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tWord.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tWord.Location = New System.Drawing.Point(120, 0)
        Me.tWord.Name = "tWord"
        Me.tWord.Size = New System.Drawing.Size(154, 26)
        Me.tWord.TabIndex = 10
        Me.tWord.Text = ""
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 28)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Enter your guess here"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(442, 395)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tDictLookup)
        Me.Controls.Add(Me.tSearchText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rtfGuesses)
        Me.Controls.Add(Me.tbMain)
        Me.Controls.Add(Me.lblTimeLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpKeyword(Me, "Rules")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Boggle"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
