Partial Class frmPathFinder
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
  Friend WithEvents tMeaning As System.Windows.Forms.TextBox
  Friend WithEvents lblPath As System.Windows.Forms.Label
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.tMeaning = New System.Windows.Forms.TextBox()
    Me.lblPath = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'tMeaning
    '
    Me.tMeaning.Enabled = False
    Me.tMeaning.Location = New System.Drawing.Point(0, 72)
    Me.tMeaning.Multiline = True
    Me.tMeaning.Name = "tMeaning"
    Me.tMeaning.Size = New System.Drawing.Size(488, 288)
    Me.tMeaning.TabIndex = 0
    Me.tMeaning.Text = ""
    '
    'lblPath
    '
    Me.lblPath.Location = New System.Drawing.Point(8, 8)
    Me.lblPath.Name = "lblPath"
    Me.lblPath.Size = New System.Drawing.Size(472, 56)
    Me.lblPath.TabIndex = 1
    Me.lblPath.Text = "Label1"
    '
    'frmPathFinder
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(488, 365)
    Me.Controls.Add(Me.lblPath)
    Me.Controls.Add(Me.tMeaning)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Name = "frmPathFinder"
    Me.Text = "frmPathFinder"
    Me.ResumeLayout(False)

  End Sub

End Class
