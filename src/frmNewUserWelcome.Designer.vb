Partial Class frmNewUserWelcome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewUserWelcome))
        Me.cRules = New System.Windows.Forms.Button()
        Me.cInstructions = New System.Windows.Forms.Button()
        Me.chkIKnowIt = New System.Windows.Forms.CheckBox()
        Me.cExit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cRules
        '
        Me.cRules.Location = New System.Drawing.Point(248, 144)
        Me.cRules.Name = "cRules"
        Me.cRules.TabIndex = 0
        Me.cRules.Text = "&Rules"
        '
        'cInstructions
        '
        Me.cInstructions.Location = New System.Drawing.Point(248, 208)
        Me.cInstructions.Name = "cInstructions"
        Me.cInstructions.TabIndex = 1
        Me.cInstructions.Text = "&Instructions"
        '
        'chkIKnowIt
        '
        Me.chkIKnowIt.Location = New System.Drawing.Point(16, 288)
        Me.chkIKnowIt.Name = "chkIKnowIt"
        Me.chkIKnowIt.Size = New System.Drawing.Size(184, 24)
        Me.chkIKnowIt.TabIndex = 3
        Me.chkIKnowIt.Text = "Don't show this to me again"
        '
        'cExit
        '
        Me.cExit.Location = New System.Drawing.Point(248, 288)
        Me.cExit.Name = "cExit"
        Me.cExit.TabIndex = 2
        Me.cExit.Text = "&Close"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 40)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "The rules of the game as defined by Parker Brothers"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(192, 56)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Instructions on playing this version of Boggle. It will familiarise you with the " & _
        "various windows and features of the game."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(32, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(288, 56)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Welcome to Boggle. If you want to know more about this program or the game, now i" & _
        "s a good time to do so with the links below"
        '
        'frmNewUserWelcome
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(346, 322)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkIKnowIt)
        Me.Controls.Add(Me.cInstructions)
        Me.Controls.Add(Me.cRules)
        Me.Controls.Add(Me.cExit)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNewUserWelcome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome to Boggle"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkIKnowIt As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cInstructions As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cExit As System.Windows.Forms.Button
    Friend WithEvents cRules As System.Windows.Forms.Button
End Class
