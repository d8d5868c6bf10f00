''' <summary>
''' Wraps an embedded browser pane that opens addresses in place, blocks new windows and raises
''' DownloadComplete after each finished download, taking focus first.
''' </summary>
Public Class WebBrowserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Function ShowPage(ByVal URL As String) As Boolean
        URL = Trim(URL)
        If InStr(URL, "://") = 0 Then
            URL = "http://" & URL
        End If

        Me.Visible = True

        ' A load still in progress is stopped before the new one starts.
        If brwPane.Busy Then brwPane.Stop()
        brwPane.Navigate(URL)

    End Function

    Private Sub brwpane_NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles brwPane.NewWindow2
        e.cancel = True
    End Sub

    Private Sub brwpane_DownloadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles brwPane.DownloadComplete
        Me.Focus()
        RaiseEvent DownloadComplete()
    End Sub


    Public Event DownloadComplete()

End Class
