''' <summary>
''' Starts the web dictionary stand-in on a free port of this machine and points the test
''' folder's Settings.xml at it for the tests of the class.
''' </summary>
Public Class DictionaryServer
    Implements IDisposable

    ''' <summary>
    ''' The dictionary process started in the constructor; Dispose kills it.
    ''' </summary>
    Private Server As Process
    ''' <summary>
    ''' The field initializer runs before the constructor body, so this holds the settings file
    ''' before the port rewrite, and Dispose writes it back.
    ''' </summary>
    Private Saved As String = IO.File.ReadAllText(AppPath & "Settings.xml")

    Public Sub New()
        ' Binding to port 0 makes the system choose a free port; the listener is stopped right
        ' away so the child process can bind that port.
        Dim Probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Probe.Start()
        Dim Port As Integer = CType(Probe.LocalEndpoint, Net.IPEndPoint).Port
        Probe.Stop()
        ' The port is passed as the only argument, and UseShellExecute False starts mono directly
        ' rather than through the shell.
        Server = Process.Start(New ProcessStartInfo("mono", AppPath & "WebDictionary.exe " & Port) With {.UseShellExecute = False})
        ' Every ":8642/" in the settings becomes the chosen port, so with port 50123 a prefix
        ' ending ":8642/" ends ":50123/".
        IO.File.WriteAllText(AppPath & "Settings.xml", Saved.Replace(":8642/", ":" & Port & "/"))
        ' Polls until the server answers a definition of "cat" containing "feline", so no test
        ' starts before the server is ready.
        RunUntil(Function()
                     Try
                         Using Client As New Net.WebClient
                             Return Client.DownloadString("http://127.0.0.1:" & Port & "/define/cat").Contains("feline")
                         End Using
                     Catch ex As Net.WebException
                         ' A refused or failed request while the server starts counts as not
                         ' ready; any other exception is not caught.
                         Return False
                     End Try
                 End Function, 20)
    End Sub

    ''' <summary>
    ''' The server is killed before the settings are restored; xUnit disposes a class fixture once
    ''' all the tests of the class have run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        IO.File.WriteAllText(AppPath & "Settings.xml", Saved)
    End Sub
End Class

''' <summary>
''' Through IClassFixture, xUnit creates one DictionaryServer before the first test of this class
''' and shares it with every test.
''' </summary>
Public Class WebTests
    Inherits ProgramTest
    Implements IClassFixture(Of DictionaryServer)

    Private ReadOnly WordsDir As String = AppPath & "Words/"

    ''' <summary>
    ''' The page text is read from the first child control of brwWindow, treated as a TextBox.
    ''' </summary>
    Private Function Page(ByVal Browser As WebBrowser) As TextBox
        Return CType(Field(Browser, "brwWindow"), Control).Controls(0)
    End Function

    <Fact>
    Public Sub LookUpShowsTheMeaningAndSaveKeepsIt()
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Dim Grid As BoggleGrid = Field(Main, "mGrid")
                 ' Sixteen tiles cannot hold all 26 letters, so First always finds a letter that
                 ' is not on the board.
                 Dim Absent As Char = "abcdefghijklmnopqrstuvwxyz".First(Function(ch) Not LettersOf(Grid).Contains(ch))
                 ' A word whose first letter is not on the board is rejected, and the message
                 ' names only that letter.
                 Enter(Main, "tDictLookup", Absent & "a")
                 Assert.Equal(Absent & " not on grid", Label(Main, "lblTimeLeft").Text)
                 Dim Word As String = WordOnGrid(Grid, Main.mDict, 3)
                 Enter(Main, "tDictLookup", Word)
                 Assert.Equal("See browser for word meaning", Label(Main, "lblTimeLeft").Text)
                 Dim Browser As WebBrowser = Field(Main, "fWebLookup")
                 Assert.True(Browser.Visible)
                 Dim Text As TextBox = Page(Browser)
                 ' The page starts with the word on its own line, and the meaning follows the
                 ' first CRLF.
                 Assert.StartsWith(Word & vbCrLf, Text.Text)

                 ' Without a selection the WordPath element is saved, with one the selected text.
                 Dim Meaning As String = Text.Text.Substring(Text.Text.IndexOf(vbCrLf) + 2).Trim
                 ' The saved file is the text, then CRLF three times, then the source tag and a
                 ' CRLF; for a meaning "x" that is "x", CRLF, CRLF, CRLF, "[Source: WordNet]",
                 ' CRLF.
                 Dim Source As String = vbCrLf & vbCrLf & "[Source: WordNet]" & vbCrLf
                 CType(Field(Browser, "mnuSave"), MenuItem).PerformClick()
                 Assert.Equal(Meaning & vbCrLf & Source, IO.File.ReadAllText(WordsDir & Word))
                 ' Selecting the first Word.Length characters covers exactly the heading, so the
                 ' second save overwrites the file with the word itself.
                 Text.Select(0, Word.Length)
                 CType(Field(Browser, "mnuSave"), MenuItem).PerformClick()
                 Assert.Equal(Word & vbCrLf & Source, IO.File.ReadAllText(WordsDir & Word))

                 ' Closing hides the window, and the next lookup reuses it.
                 Browser.Close()
                 ' Closing only hides the window, so the next lookup can show the same instance
                 ' again.
                 Assert.False(Browser.Visible)
                 Enter(Main, "tDictLookup", Word)
                 Assert.Same(Browser, Field(Main, "fWebLookup"))
                 Assert.True(Browser.Visible)
                 Browser.Hide()
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub LookUpTakesTheFirstDictionaryWithoutADefaultAndAnyScheme()
        Dim SettingsFile As String = AppPath & "Settings.xml"
        Dim Saved As String = IO.File.ReadAllText(SettingsFile)
        Dim Prefix As String = Text.RegularExpressions.Regex.Match(Saved, "<WebLinkPrefix>http(.*)</WebLinkPrefix>").Groups(1).Value
        ' This test edits the settings file shared with the fixture, so Finally restores it even
        ' when an assertion fails.
        Try
            OnUI(Sub()
                     ' With every Default="Yes" removed and the scheme written as "HTTP:", the
                     ' lookup must fall back to the first dictionary and accept the scheme in any
                     ' case.
                     IO.File.WriteAllText(SettingsFile, Saved.Replace(" Default=""Yes""", "").Replace("http:", "HTTP:"))
                     Dim Browser As New WebBrowser(Nothing)
                     Browser.LookupWord("cat")
                     Assert.StartsWith("cat" & vbCrLf, Page(Browser).Text)
                     Browser.Dispose()
                     Dim Pane As New WebBrowserControl
                     Pane.ShowPage("HTTP" & Prefix & "dog")
                     Assert.StartsWith("dog" & vbCrLf, CType(Field(Pane, "brwPane"), Control).Controls(0).Text)
                     Pane.Dispose()

                     ' Singleline lets the greedy .* cross lines, so everything from the first
                     ' <WebDictionary to the last </WebDictionary> is removed.
                     IO.File.WriteAllText(SettingsFile, Text.RegularExpressions.Regex.Replace(Saved, "<WebDictionary.*</WebDictionary>", "", Text.RegularExpressions.RegexOptions.Singleline))
                     Browser = New WebBrowser(Nothing)
                     ' The only dialog expected carries this message, and the handler closes it so
                     ' the test goes on.
                     Assert.Equal({"No web dictionary in the settings"}, WithDialogs(Sub() Browser.LookupWord("cat"), Sub(f) f.Close()))
                     Browser.Dispose()
                 End Sub)
        Finally
            IO.File.WriteAllText(SettingsFile, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub FindPathShowsTheElementOfTheCaret()
        OnUI(Sub()
                 Dim Browser As New WebBrowser(Nothing)
                 Browser.LookupWord("cat")
                 Dim Text As TextBox = Page(Browser)
                 ' The line starting "2. " is the second numbered sense of the word.
                 Dim Second As String = Text.Lines.Where(Function(l) l.StartsWith("2. ")).First
                 ' A zero-length selection three characters in puts the caret just past "2. ",
                 ' inside the text of that sense.
                 Text.Select(Text.Text.IndexOf(Second) + 3, 0)
                 Dim Shown As New List(Of String)
                 WithDialogs(Sub() CType(Field(Browser, "mFindPath"), MenuItem).PerformClick(),
                             Sub(f)
                                 Shown.Add(CType(Field(f, "lblPath"), Label).Text)
                                 Shown.Add(CType(Field(f, "tMeaning"), TextBox).Text)
                                 f.Close()
                             End Sub)
                 Assert.Equal({"DIV:1/P:2/", Second}, Shown)
                 Browser.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub ComputerWordsListAndTestItemLookUpToo()
        OnUI(Sub()
                 Dim List As New frmListDisplay
                 ' The single list item is "cat" although "cat" sits at index 1, so the list skips
                 ' index 0 of WordArray.
                 List.WordArray = {Nothing, "cat"}
                 List.Show()
                 CType(Field(List, "lvDisplay"), ListView).Items(0).Selected = True
                 ' The ItemActivate handler is called directly, because activating an item
                 ' normally takes a double click or Enter.
                 Invoke(List, "lvDisplay_ItemActivate", List, EventArgs.Empty)
                 Assert.Equal("See Browser window for word meaning.", CType(Field(List, "statPanel"), StatusBarPanel).Text)
                 Assert.StartsWith("cat" & vbCrLf, Page(Field(List, "fBrowser")).Text)
                 CType(Field(List, "fBrowser"), Form).Dispose()
                 List.Dispose()

                 Dim Main As frmMain = NewMain()
                 Click(Main, "MenuItem2")
                 ' Single throws unless exactly one visible browser window is open after the menu
                 ' click.
                 Dim Test As WebBrowser = Application.OpenForms.OfType(Of WebBrowser).Single(Function(b) b.Visible)
                 Assert.StartsWith("test" & vbCrLf, Page(Test).Text)
                 Test.Dispose()
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub BrowseShowsSavedWordsAndDeletesThem()
        ' The folder is rebuilt with exactly two words, so the random pick and the list contents
        ' are known in advance.
        If IO.Directory.Exists(WordsDir) Then IO.Directory.Delete(WordsDir, True)
        IO.Directory.CreateDirectory(WordsDir)
        IO.File.WriteAllText(WordsDir & "alpha", "first letter")
        IO.File.WriteAllText(WordsDir & "beta", "second letter")
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Click(Main, "mnuBrowseWords")
                 Dim Words As frmWordBrowser = Application.OpenForms.OfType(Of frmWordBrowser).Single
                 Dim Shown As String = CType(Field(Words, "lblWord"), Label).Text
                 Assert.Contains(Shown, {"alpha", "beta"})
                 Assert.Equal(IO.File.ReadAllText(WordsDir & Shown), CType(Field(Words, "tDescRandom"), TextBox).Text)
                 CType(Field(Words, "cNext"), Button).PerformClick()
                 Assert.Contains(CType(Field(Words, "lblWord"), Label).Text, {"alpha", "beta"})

                 CType(Field(Words, "tcMain"), TabControl).SelectedIndex = 1
                 Dim List As ListView = Field(Words, "lvWords")
                 Assert.Equal({"alpha", "beta"}, List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(w) w))
                 ' Clearing the selection first makes the description box show beta alone.
                 List.SelectedItems.Clear()
                 List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "beta").Selected = True
                 Assert.Equal("second letter", CType(Field(Words, "tDescD"), TextBox).Text)
                 Dim Messages As List(Of String) = WithDialogs(Sub() CType(Field(Words, "mnuDelete"), MenuItem).PerformClick(), Sub(f) f.Close())
                 Assert.Equal({"Word 'beta' removed from word list"}, Messages)
                 Assert.False(IO.File.Exists(WordsDir & "beta"))
                 Assert.Equal({"alpha"}, List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

                 ' On the Random tab a deletion shows the next word; with none left, it says so.
                 CType(Field(Words, "tcMain"), TabControl).SelectedIndex = 0
                 ' Gamma is written after the list was loaded, and the next deletions on the
                 ' Random tab still find it.
                 IO.File.WriteAllText(WordsDir & "gamma", "third letter")
                 Messages = WithDialogs(Sub()
                                            ' Three presses for two files: the first two delete
                                            ' alpha and then gamma, and the third finds no word
                                            ' left.
                                            For Each Press As Integer In {1, 2, 3}
                                                CType(Field(Words, "mnuDeleteR"), MenuItem).PerformClick()
                                            Next
                                        End Sub, Sub(f) f.Close())
                 ' Only the first two messages are compared; the third, for the empty folder, is
                 ' only counted.
                 Assert.Equal(3, Messages.Count)
                 Assert.Equal({"Word 'alpha' removed from word list", "Word 'gamma' removed from word list"}, Messages.Take(2))
                 Assert.Empty(IO.Directory.GetFiles(WordsDir))
                 Words.Dispose()
                 Main.Dispose()
             End Sub)
    End Sub
End Class
