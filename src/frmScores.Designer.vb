Partial Class frmScores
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
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents lvScores As System.Windows.Forms.ListView
  Friend WithEvents cbPlayer As System.Windows.Forms.ComboBox
  Friend WithEvents cbGridSize As System.Windows.Forms.ComboBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents tcMain As System.Windows.Forms.TabControl
  Friend WithEvents chGridSize As System.Windows.Forms.ColumnHeader
  Friend WithEvents chPlayer As System.Windows.Forms.ColumnHeader
  Friend WithEvents chGameID As System.Windows.Forms.ColumnHeader
  Friend WithEvents chScore As System.Windows.Forms.ColumnHeader
  Friend WithEvents chPercent As System.Windows.Forms.ColumnHeader
  Friend WithEvents chRank As System.Windows.Forms.ColumnHeader
  Friend WithEvents chDate As System.Windows.Forms.ColumnHeader
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents cReplay As System.Windows.Forms.Button
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmScores))
    Me.cbPlayer = New System.Windows.Forms.ComboBox()
    Me.tcMain = New System.Windows.Forms.TabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.cReplay = New System.Windows.Forms.Button()
    Me.lvScores = New System.Windows.Forms.ListView()
    Me.chRank = New System.Windows.Forms.ColumnHeader()
    Me.chDate = New System.Windows.Forms.ColumnHeader()
    Me.chPlayer = New System.Windows.Forms.ColumnHeader()
    Me.chScore = New System.Windows.Forms.ColumnHeader()
    Me.chPercent = New System.Windows.Forms.ColumnHeader()
    Me.chGridSize = New System.Windows.Forms.ColumnHeader()
    Me.chGameID = New System.Windows.Forms.ColumnHeader()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.cbGridSize = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.tcMain.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.SuspendLayout()
    '
    'cbPlayer
    '
    Me.cbPlayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbPlayer.Location = New System.Drawing.Point(72, 8)
    Me.cbPlayer.Name = "cbPlayer"
    Me.cbPlayer.Size = New System.Drawing.Size(160, 21)
    Me.cbPlayer.TabIndex = 0
    '
    'tcMain
    '
    Me.tcMain.Controls.Add(Me.TabPage1)
    Me.tcMain.Controls.Add(Me.TabPage2)
    Me.tcMain.Location = New System.Drawing.Point(0, 32)
    Me.tcMain.Name = "tcMain"
    Me.tcMain.SelectedIndex = 0
    Me.tcMain.Size = New System.Drawing.Size(504, 376)
    Me.tcMain.TabIndex = 2
    '
    'TabPage1
    '
    Me.TabPage1.Controls.Add(Me.cReplay)
    Me.TabPage1.Controls.Add(Me.lvScores)
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Size = New System.Drawing.Size(496, 350)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "Top Scores"
    '
    'cReplay
    '
    Me.cReplay.Location = New System.Drawing.Point(368, 320)
    Me.cReplay.Name = "cReplay"
    Me.cReplay.Size = New System.Drawing.Size(120, 23)
    Me.cReplay.TabIndex = 3
    Me.cReplay.Text = "Play this game again"
    '
    'lvScores
    '
    Me.lvScores.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chRank, Me.chDate, Me.chPlayer, Me.chScore, Me.chPercent, Me.chGridSize, Me.chGameID})
    Me.lvScores.FullRowSelect = True
    Me.lvScores.GridLines = True
    Me.lvScores.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
    Me.lvScores.HideSelection = False
    Me.lvScores.Location = New System.Drawing.Point(8, 8)
    Me.lvScores.MultiSelect = False
    Me.lvScores.Name = "lvScores"
    Me.lvScores.Size = New System.Drawing.Size(480, 304)
    Me.lvScores.TabIndex = 2
    Me.lvScores.View = System.Windows.Forms.View.Details
    '
    'chRank
    '
    Me.chRank.Text = "Rank"
    Me.chRank.Width = 40
    '
    'chDate
    '
    Me.chDate.Text = "Date"
    Me.chDate.Width = 90
    '
    'chPlayer
    '
    Me.chPlayer.Text = "Player"
    Me.chPlayer.Width = 90
    '
    'chScore
    '
    Me.chScore.Text = "Score"
    Me.chScore.Width = 45
    '
    'chPercent
    '
    Me.chPercent.Text = "% age"
    Me.chPercent.Width = 45
    '
    'chGridSize
    '
    Me.chGridSize.Text = "Grid Size"
    Me.chGridSize.Width = 55
    '
    'chGameID
    '
    Me.chGameID.Text = "Game ID"
    Me.chGameID.Width = 80
    '
    'TabPage2
    '
    Me.TabPage2.Controls.Add(Me.Label3)
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Size = New System.Drawing.Size(496, 350)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "Graphs"
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(184, 96)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(136, 88)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Planned - Progress of scores over time, Average word-length profiles"
    '
    'cbGridSize
    '
    Me.cbGridSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbGridSize.Items.AddRange(New Object() {"4", "5"})
    Me.cbGridSize.Location = New System.Drawing.Point(328, 8)
    Me.cbGridSize.Name = "cbGridSize"
    Me.cbGridSize.Size = New System.Drawing.Size(48, 21)
    Me.cbGridSize.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(272, 8)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(56, 16)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Grid Size"
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(0, 8)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(72, 16)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "Player Name"
    '
    'frmScores
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(504, 407)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.tcMain)
    Me.Controls.Add(Me.cbPlayer)
    Me.Controls.Add(Me.cbGridSize)
    Me.Controls.Add(Me.Label2)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType((resources.GetObject("$this.Icon")), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmScores"
    Me.Text = "High Scores"
    Me.tcMain.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
