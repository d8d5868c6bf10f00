''' <summary>
''' Shows web dictionary pages for a word in an embedded browser and can save the meaning to a text
''' file. Dictionaries come from WebDictionary entries in Settings.xml, each wrapped in a URLs2Use
''' and listed in a combo box. LookupWord stores the word, and RefreshDictionary builds an address
''' for ShowPage; changing the combo selection reruns it for that word. Closing, Esc and, unless
''' disabled, losing focus only hide the form, so one instance keeps its state.
''' </summary>
Public Class WebBrowser

    Public Sub New(Optional ByVal xNodes As Xml.XmlNodeList = Nothing)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        LoadSettings(xNodes)
    End Sub

    Public Event NavigateComplete()

    Const WordsDir As String = "Words\"
    Private mSettings As New Xml.XmlDocument
    ''' <summary>
    ''' Last word requested; RefreshDictionary does nothing while it is empty, so combo changes
    ''' during startup load no page.
    ''' </summary>
    Private Word2Lookup As String

    Private xURL As Xml.XmlNodeList
    ''' <summary>
    ''' Grown by one slot per WebDictionary node; stays Nothing when the settings have none, which
    ''' disables the combo box.
    ''' </summary>
    Private sURL() As URLs2Use
    Private DefaultDictionary As String
    ''' <summary>
    ''' Cleared by a DontHideOnSwitch element under Settings/WebBrowser; while set, the form hides
    ''' as soon as it loses focus.
    ''' </summary>
    Private mHideWindowOnSwitch As Boolean = True

    Public Sub LookupWord(ByVal Word As String)
        ' The length test runs before trimming, so a word of only spaces gets through, trims to
        ' empty and is then ignored by RefreshDictionary.
        If Len(Word) = 0 Then Exit Sub
        Word = Trim(Word)
        statPanel.Text = "Please wait ...."
        Word2Lookup = Word

        RefreshDictionary()
    End Sub

    Public Function ShowPage(ByVal URL As String) As Boolean
        URL = Trim(URL)
        If InStr(URL, "://") = 0 Then
            URL = "http://" & URL
        End If

        Me.Visible = True

        brwWindow.Navigate(URL)


    End Function

    Private Sub LoadSettings(ByVal xNodes As Xml.XmlNodeList)

        Dim xs As Xml.XmlNode
        ' Settings.xml is read from the application's base directory; a missing or malformed file
        ' makes Load throw out of the constructor.
        mSettings.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Settings.xml")
        xURL = mSettings.SelectNodes("Settings/WebDictionary")
        ' The list passed to the constructor is replaced here, so dictionaries always come from
        ' Settings.xml.
        xNodes = xURL

        Dim idxURL As Integer
        If xNodes.Count > 0 Then
            For Each xs In xNodes
                Dim DefAttr As Xml.XmlNode = xs.Attributes.GetNamedItem("Default")

                If Not DefAttr Is Nothing Then
                    ' Only the exact text Yes marks a default; if several entries carry it, the
                    ' last one read wins.
                    If DefAttr.InnerText = "Yes" Then
                        DefaultDictionary = xs.SelectSingleNode("Name").InnerText
                    End If
                End If
                ReDim Preserve sURL(idxURL)
                sURL(idxURL) = New URLs2Use(xs)
                idxURL = idxURL + 1
            Next xs
        End If

        If Not mSettings.SelectSingleNode("Settings/WebBrowser/DontHideOnSwitch") Is Nothing Then
            mHideWindowOnSwitch = False
        End If

        LoadComboList()

        CreateWordsDir()
    End Sub

    Private Sub brwWindow_NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles brwWindow.NewWindow2
        e.cancel = True
    End Sub

    Private Sub WebBrowser_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling and hiding keeps this instance, its settings and its browser alive for the
        ' next lookup.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub WebBrowser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case Asc(e.KeyChar)
            ' Asc gives 27 for Esc, the same value as Keys.Escape; Close then goes through the
            ' Closing handler and only hides the form.
            Case Keys.Escape
                'Esc key pressed
                Me.Close()
        End Select
    End Sub

#Region "Web Dictionary related"
    Private Sub LoadComboList()
        If sURL Is Nothing Then
            cbURLs.Enabled = False
            Exit Sub
        End If
        cbURLs.Items.AddRange(sURL)

        Dim ul As Integer
        Dim urls As URLs2Use
        With cbURLs.Items
            For ul = 1 To .Count
                urls = cbURLs.Items.Item(ul - 1)
                If urls.Name = DefaultDictionary Then
                    ' Setting the selection raises SelectedValueChanged, which calls
                    ' RefreshDictionary; at startup no word is stored yet, so nothing loads.
                    cbURLs.SelectedItem = urls
                End If
            Next ul
        End With
        ' With no entry marked as the default, the first one is used.
        If cbURLs.SelectedItem Is Nothing Then cbURLs.SelectedIndex = 0

    End Sub

    Private Sub cbURLs_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbURLs.SelectedValueChanged
        RefreshDictionary()
    End Sub

    Private Sub RefreshDictionary()
        If Len(Word2Lookup) = 0 Then Exit Sub

        Dim mURL As URLs2Use
        mURL = cbURLs.SelectedItem
        If mURL Is Nothing Then
            MsgBox("No web dictionary in the settings")
            Exit Sub
        End If
        ' The word is joined between prefix and suffix as it stands: prefix P, word cat and suffix
        ' S give PcatS.
        Dim sLocation As String = mURL.Prefix & Word2Lookup & mURL.Suffix
        ShowPage(sLocation)


    End Sub
#End Region
    Private Sub WebBrowser_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        'If the window loses focus and mHideWindowOnSwitch is set to true then the window will be hidden
        If mHideWindowOnSwitch = True Then Me.Hide()
    End Sub

    Private Function SaveWord(ByVal Path As String) As Boolean
        Dim NewFileNo As Integer
        Dim HTMLdoc As mshtml.HTMLDocument

        HTMLdoc = brwWindow.Document
        NewFileNo = FreeFile()
        ' The file is named after the looked-up word inside Path and opened for output, so saving
        ' the same word again overwrites it.
        FileOpen(NewFileNo, Path & Word2Lookup, OpenMode.Output)

        Dim TxtRange As mshtml.IHTMLTxtRange
        TxtRange = HTMLdoc.selection.createRange
        Dim WordMeaning As String = TxtRange.text
        Dim mURL As URLs2Use

        mURL = cbURLs.SelectedItem

        ' TxtRange.text is Nothing when nothing is selected; the entry's WordPath then picks the
        ' meaning, falling back to the whole page text when it is empty or does not match.
        If WordMeaning Is Nothing Then
            'We should not be here, however to handle such a condition let's forget
            'whatever meaning we have collected so far and try to decipher the meaning
            'using the information in XML file.
            If Len(mURL.WordPath) > 0 Then
                Dim parser As New HTMLparser(HTMLdoc)
                Try
                    WordMeaning = parser.SelectSingleNode(mURL.WordPath).innerText
                Catch ex As Exception
                    MsgBox("Could not locate word meaning on the page." & vbNewLine _
                                & vbNewLine & "Saved the entire contents of the page instead", MsgBoxStyle.Information)
                    WordMeaning = HTMLdoc.body.innerText
                End Try
            Else
                WordMeaning = HTMLdoc.body.innerText
            End If
        End If

        PrintLine(NewFileNo, WordMeaning)
        PrintLine(NewFileNo, vbNewLine & vbNewLine & "[" & "Source: " & mURL.Name & "]")

        FileClose(NewFileNo)
        statPanel.Text = "Word - '" & Word2Lookup & "' saved in the wordlist"

    End Function

    Private Sub GetPathofSelection(ByVal HTMLdoc As mshtml.HTMLDocument)
        Dim HTMLparser As HTMLparser
        ' A path is only worked out for a focused element other than the body; the dialog then
        ' shows that path with the text found by selecting it again.
        If HTMLdoc.activeElement Is Nothing Then Exit Sub
        If HTMLdoc.activeElement Is HTMLdoc.body Then Exit Sub

        HTMLparser = New HTMLparser(HTMLdoc)
        Dim strPath As String = HTMLparser.PathOf(HTMLdoc.activeElement)

        Dim fPath As New frmPathFinder
        fPath.lblPath.Text = strPath
        fPath.tMeaning.Text = HTMLparser.SelectSingleNode(strPath).innerText
        fPath.ShowDialog()

    End Sub

    Private Sub brwWindow_DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles brwWindow.DocumentComplete
        RaiseEvent NavigateComplete()
        statPanel.Text = "Word meaning displayed"
        brwWindow.Select()

        Me.Focus()

    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        SaveWord(System.AppDomain.CurrentDomain.BaseDirectory & WordsDir)
    End Sub

    Private Function CreateWordsDir() As Boolean
        Dim WordDir As IO.DirectoryInfo
        WordDir = New IO.DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory & WordsDir)
        If WordDir.Exists Then Return True

        WordDir.Create()
        Return True

    End Function

    Private Sub mFindPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mFindPath.Click
        GetPathofSelection(brwWindow.Document)
    End Sub
End Class

Public Class URLs2Use
    Public Name As String
    Public Prefix As String
    Public Suffix As String
    Public WordPath As String
    Sub New(ByVal xNode As Xml.XmlNode)
        ' A missing child element makes its line throw; On Error Resume Next skips that line and
        ' leaves the field Nothing.
        On Error Resume Next
        Name = xNode.SelectSingleNode("Name").InnerText
        Prefix = xNode.SelectSingleNode("WebLinkPrefix").InnerText
        Suffix = xNode.SelectSingleNode("WebLinkSuffix").InnerText
        WordPath = xNode.SelectSingleNode("WordPath").InnerText
    End Sub
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
