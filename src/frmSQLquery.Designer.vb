Partial Class frmSQLquery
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
    Friend WithEvents tSQL As System.Windows.Forms.TextBox
    Friend WithEvents dgResults As System.Windows.Forms.DataGrid
    Friend WithEvents statBar As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tSQL = New System.Windows.Forms.TextBox
        Me.dgResults = New System.Windows.Forms.DataGrid
        Me.statBar = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tSQL
        '
        Me.tSQL.Dock = System.Windows.Forms.DockStyle.Top
        Me.tSQL.Location = New System.Drawing.Point(0, 0)
        Me.tSQL.Multiline = True
        Me.tSQL.Name = "tSQL"
        Me.tSQL.Size = New System.Drawing.Size(736, 40)
        Me.tSQL.TabIndex = 0
        Me.tSQL.Text = "SELECT * FROM "
        '
        'dgResults
        '
        Me.dgResults.DataMember = ""
        Me.dgResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.Location = New System.Drawing.Point(0, 40)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.ReadOnly = True
        Me.dgResults.Size = New System.Drawing.Size(736, 303)
        Me.dgResults.TabIndex = 1
        '
        'statBar
        '
        Me.statBar.Location = New System.Drawing.Point(0, 343)
        Me.statBar.Name = "statBar"
        Me.statBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.statBar.ShowPanels = True
        Me.statBar.Size = New System.Drawing.Size(736, 22)
        Me.statBar.TabIndex = 2
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Width = 710
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel2.Width = 10
        '
        'frmSQLquery
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(736, 365)
        Me.Controls.Add(Me.dgResults)
        Me.Controls.Add(Me.statBar)
        Me.Controls.Add(Me.tSQL)
        Me.Name = "frmSQLquery"
        Me.Text = "frmSQLquery"
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
