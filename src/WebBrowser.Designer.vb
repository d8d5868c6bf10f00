Partial Class WebBrowser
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

    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents statPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents brwWindow As AxSHDocVw.AxWebBrowser
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mFindPath As System.Windows.Forms.MenuItem
    Friend WithEvents cbURLs As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WebBrowser))
        Me.brwWindow = New AxSHDocVw.AxWebBrowser
        Me.cbURLs = New System.Windows.Forms.ComboBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mFindPath = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.statPanel = New System.Windows.Forms.StatusBarPanel
        CType(Me.brwWindow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'brwWindow
        '
        Me.brwWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.brwWindow.Enabled = True
        Me.brwWindow.Location = New System.Drawing.Point(0, 21)
        Me.brwWindow.OcxState = CType(resources.GetObject("brwWindow.OcxState"), System.Windows.Forms.AxHost.State)
        Me.brwWindow.Size = New System.Drawing.Size(560, 626)
        Me.brwWindow.TabIndex = 0
        '
        'cbURLs
        '
        Me.cbURLs.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbURLs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbURLs.ItemHeight = 13
        Me.cbURLs.Location = New System.Drawing.Point(0, 0)
        Me.cbURLs.Name = "cbURLs"
        Me.cbURLs.Size = New System.Drawing.Size(560, 21)
        Me.cbURLs.TabIndex = 1
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSave, Me.mFindPath})
        Me.MenuItem1.Text = "&File"
        '
        'mnuSave
        '
        Me.mnuSave.Index = 0
        Me.mnuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuSave.Text = "&Save"
        '
        'mFindPath
        '
        Me.mFindPath.Index = 1
        Me.mFindPath.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mFindPath.Text = "&Find Path"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 647)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.statPanel})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(560, 22)
        Me.StatusBar1.TabIndex = 2
        Me.StatusBar1.Text = "Word meaning displayed"
        '
        'statPanel
        '
        Me.statPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.statPanel.Text = "Please wait ..."
        Me.statPanel.Width = 544
        '
        'WebBrowser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 669)
        Me.Controls.Add(Me.brwWindow)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.cbURLs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(10, 10)
        Me.Menu = Me.MainMenu1
        Me.Name = "WebBrowser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "WebBrowser"
        CType(Me.brwWindow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
