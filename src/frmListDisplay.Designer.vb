Partial Public Class frmListDisplay
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Friend WithEvents mnuFilterLen As System.Windows.Forms.MenuItem
    Friend WithEvents lblScore As System.Windows.Forms.Label
    Friend WithEvents mnuFilterLett As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProfile As System.Windows.Forms.MenuItem
    Friend WithEvents statBar As System.Windows.Forms.StatusBar
    Friend WithEvents statPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents tabsMain As System.Windows.Forms.TabControl
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabWords As System.Windows.Forms.TabPage
    Friend WithEvents mnuTrace As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents lvDisplay As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tabGraph As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chrtProfile As Dundas.Charting.WinControl.Chart
    Friend WithEvents chrtCommSize As Dundas.Charting.WinControl.Chart
#End Region

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim ChartArea1 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Series1 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim Series2 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim ChartArea2 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Series3 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim Series4 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmListDisplay))
        Me.statBar = New System.Windows.Forms.StatusBar
        Me.statPanel = New System.Windows.Forms.StatusBarPanel
        Me.tabsMain = New System.Windows.Forms.TabControl
        Me.tabWords = New System.Windows.Forms.TabPage
        Me.lvDisplay = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuProfile = New System.Windows.Forms.MenuItem
        Me.mnuFilterLett = New System.Windows.Forms.MenuItem
        Me.mnuFilterLen = New System.Windows.Forms.MenuItem
        Me.mnuTrace = New System.Windows.Forms.MenuItem
        Me.mnuRemove = New System.Windows.Forms.MenuItem
        Me.tabGraph = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.chrtProfile = New Dundas.Charting.WinControl.Chart
        Me.Label1 = New System.Windows.Forms.Label
        Me.chrtCommSize = New Dundas.Charting.WinControl.Chart
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.lblScore = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.statPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabsMain.SuspendLayout()
        Me.tabWords.SuspendLayout()
        Me.tabGraph.SuspendLayout()
        CType(Me.chrtProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtCommSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'statBar
        '
        Me.statBar.Location = New System.Drawing.Point(0, 703)
        Me.statBar.Name = "statBar"
        Me.statBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.statPanel})
        Me.statBar.ShowPanels = True
        Me.statBar.Size = New System.Drawing.Size(424, 22)
        Me.statBar.TabIndex = 1
        '
        'statPanel
        '
        Me.statPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.statPanel.Width = 408
        '
        'tabsMain
        '
        Me.tabsMain.Controls.Add(Me.tabWords)
        Me.tabsMain.Controls.Add(Me.tabGraph)
        Me.tabsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsMain.Location = New System.Drawing.Point(0, 27)
        Me.tabsMain.Name = "tabsMain"
        Me.tabsMain.SelectedIndex = 0
        Me.tabsMain.Size = New System.Drawing.Size(424, 676)
        Me.tabsMain.TabIndex = 2
        '
        'tabWords
        '
        Me.tabWords.Controls.Add(Me.lvDisplay)
        Me.tabWords.Location = New System.Drawing.Point(4, 22)
        Me.tabWords.Name = "tabWords"
        Me.tabWords.Size = New System.Drawing.Size(416, 650)
        Me.tabWords.TabIndex = 0
        Me.tabWords.Text = "Words"
        '
        'lvDisplay
        '
        Me.lvDisplay.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvDisplay.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lvDisplay.ContextMenu = Me.ContextMenu1
        Me.lvDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvDisplay.HideSelection = False
        Me.lvDisplay.Location = New System.Drawing.Point(0, 0)
        Me.lvDisplay.MultiSelect = False
        Me.lvDisplay.Name = "lvDisplay"
        Me.lvDisplay.Size = New System.Drawing.Size(416, 650)
        Me.lvDisplay.TabIndex = 1
        Me.lvDisplay.View = System.Windows.Forms.View.List
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProfile, Me.mnuFilterLett, Me.mnuFilterLen, Me.mnuTrace, Me.mnuRemove})
        '
        'mnuProfile
        '
        Me.mnuProfile.Index = 0
        Me.mnuProfile.Text = "&Profile letters        ["
        '
        'mnuFilterLett
        '
        Me.mnuFilterLett.Index = 1
        Me.mnuFilterLett.Text = "&Filter by letters     \"
        '
        'mnuFilterLen
        '
        Me.mnuFilterLen.Index = 2
        Me.mnuFilterLen.Text = "Filter by &Length    ="
        '
        'mnuTrace
        '
        Me.mnuTrace.Index = 3
        Me.mnuTrace.Text = "&Trace word            '"
        '
        'mnuRemove
        '
        Me.mnuRemove.Index = 4
        Me.mnuRemove.Text = "&Remove Word       -"
        '
        'tabGraph
        '
        Me.tabGraph.AutoScroll = True
        Me.tabGraph.Controls.Add(Me.Label2)
        Me.tabGraph.Controls.Add(Me.chrtProfile)
        Me.tabGraph.Controls.Add(Me.Label1)
        Me.tabGraph.Controls.Add(Me.chrtCommSize)
        Me.tabGraph.Controls.Add(Me.Label3)
        Me.tabGraph.Location = New System.Drawing.Point(4, 22)
        Me.tabGraph.Name = "tabGraph"
        Me.tabGraph.Size = New System.Drawing.Size(416, 650)
        Me.tabGraph.TabIndex = 1
        Me.tabGraph.Text = "Graph"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(232, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 24)
        Me.Label2.TabIndex = 3
        '
        'chrtProfile
        '
        Me.chrtProfile.BackColor = System.Drawing.SystemColors.Control
        Me.chrtProfile.BorderLineWidth = 0
        Me.chrtProfile.BorderSkin.PageColor = System.Drawing.SystemColors.Control
        ChartArea1.Area3DStyle.Light = Dundas.Charting.WinControl.LightStyle.Realistic
        ChartArea1.Area3DStyle.WallWidth = 2
        ChartArea1.AxisX.MajorTickMark.Style = Dundas.Charting.WinControl.TickMarkStyle.None
        ChartArea1.AxisX.StartFromZero = False
        ChartArea1.AxisX.Title = "Letters"
        ChartArea1.AxisY.MajorTickMark.Style = Dundas.Charting.WinControl.TickMarkStyle.None
        ChartArea1.AxisY.Title = "No of words"
        ChartArea1.Name = "Default"
        Me.chrtProfile.ChartAreas.Add(ChartArea1)
        Me.chrtProfile.ChartData = ""
        Me.chrtProfile.Legend.BackColor = System.Drawing.SystemColors.Control
        Me.chrtProfile.Legend.Docking = Dundas.Charting.WinControl.LegendDocking.Bottom
        Me.chrtProfile.Location = New System.Drawing.Point(16, 24)
        Me.chrtProfile.Name = "chrtProfile"
        Me.chrtProfile.Palette = Dundas.Charting.WinControl.ChartColorPalette.Pastel
        Series1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series1.BorderWidth = 2
        Series1.ChartType = "Line"
        Series1.Name = "Computer"
        Series1.ShadowOffset = 1
        Series2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series2.BorderWidth = 2
        Series2.ChartType = "Line"
        Series2.Name = "You"
        Series2.ShadowOffset = 1
        Me.chrtProfile.Series.Add(Series1)
        Me.chrtProfile.Series.Add(Series2)
        Me.chrtProfile.Size = New System.Drawing.Size(384, 264)
        Me.chrtProfile.TabIndex = 0
        Me.chrtProfile.Title = "Word Length Profile  (Absolute values)"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(232, 600)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 24)
        Me.Label1.TabIndex = 3
        '
        'chrtCommSize
        '
        Me.chrtCommSize.BackColor = System.Drawing.SystemColors.Control
        Me.chrtCommSize.BorderLineColor = System.Drawing.SystemColors.Control
        Me.chrtCommSize.BorderSkin.PageColor = System.Drawing.SystemColors.Control
        ChartArea2.Area3DStyle.Light = Dundas.Charting.WinControl.LightStyle.Realistic
        ChartArea2.Area3DStyle.WallWidth = 2
        ChartArea2.AxisX.MajorTickMark.Style = Dundas.Charting.WinControl.TickMarkStyle.None
        ChartArea2.AxisX.StartFromZero = False
        ChartArea2.AxisX.Title = "Letters"
        ChartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.DimGray
        ChartArea2.AxisY.MajorTickMark.Style = Dundas.Charting.WinControl.TickMarkStyle.None
        ChartArea2.AxisY.Title = "Percent"
        ChartArea2.Name = "Default"
        Me.chrtCommSize.ChartAreas.Add(ChartArea2)
        Me.chrtCommSize.ChartData = ""
        Me.chrtCommSize.Legend.BackColor = System.Drawing.SystemColors.Control
        Me.chrtCommSize.Legend.Docking = Dundas.Charting.WinControl.LegendDocking.Bottom
        Me.chrtCommSize.Location = New System.Drawing.Point(16, 344)
        Me.chrtCommSize.Name = "chrtCommSize"
        Me.chrtCommSize.Palette = Dundas.Charting.WinControl.ChartColorPalette.Pastel
        Series3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series3.BorderWidth = 2
        Series3.ChartType = "Line"
        Series3.Name = "Computer"
        Series3.ShadowOffset = 1
        Series4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series4.BorderWidth = 2
        Series4.ChartType = "Line"
        Series4.Name = "You"
        Series4.ShadowOffset = 1
        Me.chrtCommSize.Series.Add(Series3)
        Me.chrtCommSize.Series.Add(Series4)
        Me.chrtCommSize.Size = New System.Drawing.Size(384, 280)
        Me.chrtCommSize.TabIndex = 0
        Me.chrtCommSize.Title = "Word Length Profile (Relative values)"
        '
        'ColumnHeader1
        '
        '
        'lblScore
        '
        Me.lblScore.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblScore.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScore.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblScore.Location = New System.Drawing.Point(0, 0)
        Me.lblScore.Name = "lblScore"
        Me.lblScore.Size = New System.Drawing.Size(424, 32)
        Me.lblScore.TabIndex = 3
        Me.lblScore.Text = "Score : Not available"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(160, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "No data to display"
        '
        'frmListDisplay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 725)
        Me.Controls.Add(Me.tabsMain)
        Me.Controls.Add(Me.statBar)
        Me.Controls.Add(Me.lblScore)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(580, 10)
        Me.Name = "frmListDisplay"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ListDisplay"
        CType(Me.statPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabsMain.ResumeLayout(False)
        Me.tabWords.ResumeLayout(False)
        Me.tabGraph.ResumeLayout(False)
        CType(Me.chrtProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtCommSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
