Imports System.ComponentModel
Public Class frmPathFinder
  Inherits System.Windows.Forms.Form

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

  End Sub

  Private Sub frmPathFinder_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                                                Handles MyBase.KeyPress
    ' Pressing Escape closes the popup.
    If e.KeyChar = Chr(Keys.Escape) Then Close()
  End Sub
End Class
