''' <summary>
''' Shown while the game loads, with a line telling what is being done; Help > About shows it as
''' a dialog.
''' </summary>
Public Class frmSplash

    Public Sub ShowStatus(ByVal Status As String)
        lblStatus.Text = Status
        lblStatus.Refresh()
    End Sub

    Private Sub cOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cOK.Click
        Me.Close()
    End Sub
End Class
