<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWordBrowser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents tabRandom As System.Windows.Forms.TabPage
    Friend WithEvents tabDictionary As System.Windows.Forms.TabPage
    Friend WithEvents cNext As System.Windows.Forms.Button
    Friend WithEvents lvWords As System.Windows.Forms.ListView
    Friend WithEvents tDescD As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents tDescRandom As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDeleteR As System.Windows.Forms.MenuItem
    Friend WithEvents lblWord As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWordBrowser))
        Me.tcMain = New System.Windows.Forms.TabControl
        Me.tabRandom = New System.Windows.Forms.TabPage
        Me.tDescRandom = New System.Windows.Forms.TextBox
        Me.lblWord = New System.Windows.Forms.Label
        Me.cNext = New System.Windows.Forms.Button
        Me.tabDictionary = New System.Windows.Forms.TabPage
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.tDescD = New System.Windows.Forms.TextBox
        Me.lvWords = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.mnuDeleteR = New System.Windows.Forms.MenuItem
        Me.tcMain.SuspendLayout()
        Me.tabRandom.SuspendLayout()
        Me.tabDictionary.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.tabRandom)
        Me.tcMain.Controls.Add(Me.tabDictionary)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(592, 533)
        Me.tcMain.TabIndex = 0
        '
        'tabRandom
        '
        Me.tabRandom.Controls.Add(Me.tDescRandom)
        Me.tabRandom.Controls.Add(Me.lblWord)
        Me.tabRandom.Controls.Add(Me.cNext)
        Me.tabRandom.Location = New System.Drawing.Point(4, 22)
        Me.tabRandom.Name = "tabRandom"
        Me.tabRandom.Size = New System.Drawing.Size(584, 507)
        Me.tabRandom.TabIndex = 0
        Me.tabRandom.Text = "Random"
        '
        'tDescRandom
        '
        Me.tDescRandom.ContextMenu = Me.ContextMenu2
        Me.tDescRandom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tDescRandom.Location = New System.Drawing.Point(0, 23)
        Me.tDescRandom.Multiline = True
        Me.tDescRandom.Name = "tDescRandom"
        Me.tDescRandom.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tDescRandom.Size = New System.Drawing.Size(584, 461)
        Me.tDescRandom.TabIndex = 2
        Me.tDescRandom.Text = "No words have been saved "
        '
        'lblWord
        '
        Me.lblWord.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblWord.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWord.Location = New System.Drawing.Point(0, 0)
        Me.lblWord.Name = "lblWord"
        Me.lblWord.Size = New System.Drawing.Size(584, 23)
        Me.lblWord.TabIndex = 1
        Me.lblWord.Text = "[ - No Word - ]"
        Me.lblWord.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cNext
        '
        Me.cNext.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cNext.Location = New System.Drawing.Point(0, 484)
        Me.cNext.Name = "cNext"
        Me.cNext.Size = New System.Drawing.Size(584, 23)
        Me.cNext.TabIndex = 0
        Me.cNext.Text = "&Show Next Word"
        '
        'tabDictionary
        '
        Me.tabDictionary.Controls.Add(Me.Splitter1)
        Me.tabDictionary.Controls.Add(Me.tDescD)
        Me.tabDictionary.Controls.Add(Me.lvWords)
        Me.tabDictionary.Location = New System.Drawing.Point(4, 22)
        Me.tabDictionary.Name = "tabDictionary"
        Me.tabDictionary.Size = New System.Drawing.Size(584, 507)
        Me.tabDictionary.TabIndex = 1
        Me.tabDictionary.Text = "Dictionary"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(121, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 507)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'tDescD
        '
        Me.tDescD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tDescD.Location = New System.Drawing.Point(121, 0)
        Me.tDescD.Multiline = True
        Me.tDescD.Name = "tDescD"
        Me.tDescD.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tDescD.Size = New System.Drawing.Size(463, 507)
        Me.tDescD.TabIndex = 1
        Me.tDescD.Text = "No words have been saved"
        '
        'lvWords
        '
        Me.lvWords.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvWords.ContextMenu = Me.ContextMenu1
        Me.lvWords.Dock = System.Windows.Forms.DockStyle.Left
        Me.lvWords.FullRowSelect = True
        Me.lvWords.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvWords.HideSelection = False
        Me.lvWords.HoverSelection = True
        Me.lvWords.Location = New System.Drawing.Point(0, 0)
        Me.lvWords.MultiSelect = False
        Me.lvWords.Name = "lvWords"
        Me.lvWords.Size = New System.Drawing.Size(121, 507)
        Me.lvWords.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvWords.TabIndex = 0
        Me.lvWords.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDelete})
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 0
        Me.mnuDelete.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuDelete.Text = "&Delete word"
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDeleteR})
        '
        'mnuDeleteR
        '
        Me.mnuDeleteR.Index = 0
        Me.mnuDeleteR.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuDeleteR.Text = "&Delete Word"
        '
        'frmWordBrowser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 533)
        Me.Controls.Add(Me.tcMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmWordBrowser"
        Me.Text = "Word Browser"
        Me.tcMain.ResumeLayout(False)
        Me.tabRandom.ResumeLayout(False)
        Me.tabDictionary.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
