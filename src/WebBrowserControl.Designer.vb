Partial Class WebBrowserControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents brwPane As AxSHDocVw.AxWebBrowser

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WebBrowserControl))
        Me.brwPane = New AxSHDocVw.AxWebBrowser
        CType(Me.brwPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'brwPane
        '
        Me.brwPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.brwPane.Enabled = True
        Me.brwPane.Location = New System.Drawing.Point(0, 0)
        Me.brwPane.OcxState = CType(resources.GetObject("brwPane.OcxState"), System.Windows.Forms.AxHost.State)
        Me.brwPane.Size = New System.Drawing.Size(150, 150)
        Me.brwPane.TabIndex = 0
        '
        'WebBrowserControl
        '
        Me.Controls.Add(Me.brwPane)
        Me.Name = "WebBrowserControl"
        CType(Me.brwPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
