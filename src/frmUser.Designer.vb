Partial Class frmUser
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
    Friend WithEvents tUserName As System.Windows.Forms.TextBox
    Friend WithEvents cAdd As System.Windows.Forms.Button
    Friend WithEvents cRemove As System.Windows.Forms.Button
    Friend WithEvents lvPlayers As System.Windows.Forms.ListView
    Friend WithEvents chPlayer As System.Windows.Forms.ColumnHeader
    Friend WithEvents mSelect As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUser))
        Me.tUserName = New System.Windows.Forms.TextBox
        Me.cAdd = New System.Windows.Forms.Button
        Me.cRemove = New System.Windows.Forms.Button
        Me.lvPlayers = New System.Windows.Forms.ListView
        Me.chPlayer = New System.Windows.Forms.ColumnHeader
        Me.mSelect = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'tUserName
        '
        Me.tUserName.Location = New System.Drawing.Point(8, 8)
        Me.tUserName.Name = "tUserName"
        Me.tUserName.Size = New System.Drawing.Size(200, 20)
        Me.tUserName.TabIndex = 0
        Me.tUserName.Text = ""
        '
        'cAdd
        '
        Me.cAdd.Location = New System.Drawing.Point(216, 8)
        Me.cAdd.Name = "cAdd"
        Me.cAdd.TabIndex = 1
        Me.cAdd.Text = "Add"
        '
        'cRemove
        '
        Me.cRemove.Location = New System.Drawing.Point(216, 72)
        Me.cRemove.Name = "cRemove"
        Me.cRemove.TabIndex = 1
        Me.cRemove.Text = "Remove"
        '
        'lvPlayers
        '
        Me.lvPlayers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chPlayer})
        Me.lvPlayers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvPlayers.HideSelection = False
        Me.lvPlayers.Location = New System.Drawing.Point(8, 40)
        Me.lvPlayers.Name = "lvPlayers"
        Me.lvPlayers.Size = New System.Drawing.Size(200, 144)
        Me.lvPlayers.TabIndex = 3
        Me.lvPlayers.View = System.Windows.Forms.View.Details
        '
        'chPlayer
        '
        Me.chPlayer.Text = "PlayerName"
        Me.chPlayer.Width = 163
        '
        'mSelect
        '
        Me.mSelect.Location = New System.Drawing.Point(216, 136)
        Me.mSelect.Name = "mSelect"
        Me.mSelect.TabIndex = 4
        Me.mSelect.Text = "Select"
        '
        'frmUser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 191)
        Me.Controls.Add(Me.mSelect)
        Me.Controls.Add(Me.lvPlayers)
        Me.Controls.Add(Me.cAdd)
        Me.Controls.Add(Me.tUserName)
        Me.Controls.Add(Me.cRemove)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUser"
        Me.Text = "Manage Users"
        Me.ResumeLayout(False)

    End Sub

End Class
