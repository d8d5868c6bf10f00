' Stand-in for Internet Explorer's browser control (AxSHDocVw.AxWebBrowser), which cannot be had
' here. Navigate fetches the page over HTTP, parses it into the mshtml stand-in and shows the
' page's text in a read-only text box that fills the control, then raises DocumentComplete and
' DownloadComplete. A page that cannot be fetched shows the error and still completes.
Namespace Global.AxSHDocVw

    Public Class DWebBrowserEvents2_NewWindow2Event
        Public cancel As Boolean
    End Class

    Public Class DWebBrowserEvents2_DocumentCompleteEvent
    End Class

    Public Class AxWebBrowser
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private mView As New TextBox
        Private mDocument As mshtml.HTMLDocument

        Public Event NewWindow2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NewWindow2Event)
        Public Event DocumentComplete(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)
        Public Event DownloadComplete(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            mView.Multiline = True
            mView.ReadOnly = True
            mView.ScrollBars = ScrollBars.Vertical
            mView.Dock = DockStyle.Fill
            Controls.Add(mView)
        End Sub

        Public Property OcxState() As AxHost.State

        Public ReadOnly Property Busy() As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property Document() As Object
            Get
                Return mDocument
            End Get
        End Property

        Public Sub Navigate(ByVal URL As String)
            Dim Html As String
            Try
                Using Client As New System.Net.WebClient
                    Client.Encoding = System.Text.Encoding.UTF8
                    Html = Client.DownloadString(URL)
                End Using
            Catch ex As Exception
                Html = "<html><body><p>" & System.Net.WebUtility.HtmlEncode(ex.Message) & "</p></body></html>"
            End Try
            mDocument = New mshtml.HTMLDocument(Html, mView)
            mView.Text = mDocument.Text
            mView.Select(0, 0)
            RaiseEvent DownloadComplete(Me, EventArgs.Empty)
            RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent)
        End Sub

        Public Sub [Stop]()
        End Sub

        Private Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
