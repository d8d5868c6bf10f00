''' <summary>
''' Drives the main game form through its menus, text boxes and timers on the UI thread, reading
''' private fields by name through Field to check what the game shows and saves. Each test builds
''' its own form with NewMain and disposes it at the end. Tests that start or resume the clock turn
''' TimeKeeper off before disposing. The first test resets the database before it plays, because it
''' then reads row 0 of Games as this game's row. The last test restores wordlist.txt in a Finally
''' block, because adding a word writes to that file.
''' </summary>
Public Class GameTests
    Inherits ProgramTest

    <Fact>
    Public Sub GamePlaysToItsSavedScore()
        ResetDatabase()
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 ' The game is made 3 long so that its end falls well inside the 20-second limit
                 ' that RunUntil is given below.
                 SetDuration(Main, 3)
                 Click(Main, "mRun")
                 Dim Grid As BoggleGrid = Field(Main, "mGrid")
                 ' Good is the only guess that counts as correct, so it alone gives the
                 ' PlayerScore of 1 and the "Score: 1" in the title checked after the game.
                 Dim Good As String = WordOnGrid(Grid, Main.mDict, 3)
                 ' A row of the grid traces, and is very rarely a word.
                 Dim NoDict As String = Enumerable.Range(0, 4).Select(Function(r) LettersOf(Grid).Substring(r * 4, 4)).First(Function(w) Not Main.mDict.Check(w))
                 ' Absent is the first letter from a to z that is not on the grid; tripled, it is
                 ' long enough to count but cannot be traced.
                 Dim Absent As String = "abcdefghijklmnopqrstuvwxyz".First(Function(ch) Not LettersOf(Grid).Contains(ch))
                 ' The guesses land one in each result group: Good is correct, "ab" is too small,
                 ' NoDict is not in the dictionary, and AbsentAbsentAbsent is not on the grid; the
                 ' second Good is the ignored repeat.
                 For Each Guess As String In {Good, Good, "ab", NoDict, Absent & Absent & Absent}
                     Enter(Main, "tWord", Guess)
                 Next
                 Dim Guesses As RichTextBox = Field(Main, "rtfGuesses")
                 ' Four different guesses in two columns; the repeat is ignored.
                 Assert.Equal(2, Guesses.Lines.Count(Function(l) l.Contains(vbTab)))
                 Assert.Equal(4, CType(Field(Main, "mHumanGuess"), UniqueStringList).Length)
                 Assert.Matches("Time left: \d+ sec|Game Started", Label(Main, "lblTimeLeft").Text)
                 ' The end of the game leaves the path of a checked word to its highlight.
                 Enter(Main, "tSearchText", Good)
                 Dim Lit As Object = Field(Main, "mPath")

                 Dim Ranks As New List(Of Integer)
                 ' The wait ends once the title shows the score. Each dialog that opens is closed,
                 ' and the score list first reports its selected row. The messages shown come back
                 ' in Shown.
                 Dim Shown As List(Of String) = WithDialogs(Sub() RunUntil(Function() Main.Text.Contains("[Score"), 20),
                                     Sub(f)
                                         If TypeOf f Is frmScores Then Ranks.Add(CType(Field(f, "lvScores"), ListView).SelectedIndices(0))
                                         f.Close()
                                     End Sub)
                 Assert.StartsWith("Game Over", Label(Main, "lblTimeLeft").Text)
                 Assert.Same(Lit, Field(Main, "mPath"))
                 ' Pause, which would start the clock of the ended game again, is off until the next.
                 Assert.False(CType(Field(Main, "mnuPause"), MenuItem).Enabled)
                 ' What the game-over sound's thread runs; the test runner hides a thread's failure.
                 Invoke(Main, "PlaySound")
                 Assert.Contains("Correct words [1]", Guesses.Text)
                 Assert.Contains("Not in dictionary [1]", Guesses.Text)
                 Assert.Contains("Words not on grid [1]", Guesses.Text)
                 Assert.Contains("Words too small [1]", Guesses.Text)
                 ' The computer players stopped by their time, and their words count.
                 Dim Players() As CompiPlayer = Field(Main, "mCP")
                 Assert.All(Players, Sub(p) Assert.False(CType(Field(p, "mTimer"), Timers.Timer).Enabled))
                 ' Row 0 is this game's row only because ResetDatabase ran at the start.
                 Dim Row As DataRow = Query("SELECT * FROM Games").Rows(0)
                 Assert.Equal(Grid.ID, Row("GameID"))
                 Assert.Equal(1L, Row("PlayerScore"))
                 ' A CompuScore above zero also keeps the percentage below from dividing by zero.
                 Assert.True(Row("CompuScore") > 0)
                 ' Worked example: a CompuScore of 8 gives 100 / 8 = 12.5, which Math.Round takes
                 ' to 12 by rounding half to even, so the title ends "[Score: 1 ( 12 % )]".
                 Assert.EndsWith("[Score: 1 ( " & Math.Round(100 / Row("CompuScore")) & " % )]", Main.Text)
                 Assert.Equal({"Congratulations !!!" & vbCrLf & "You have a new high score"}, Shown)
                 ' The score list opened once, with row 0 selected: the new score ranks first.
                 Assert.Equal({0}, Ranks)

                 ' Saved again, the game is a new high score once more; Play this game again, in the
                 ' dialog that the congratulation opens, starts it anew.
                 WithDialogs(Sub() CType(Field(Main, "mPlayerScores"), Scores).SaveScore(Grid.ID),
                             Sub(f)
                                 ' This time the replay button is pressed in the score list, and
                                 ' every other dialog is closed.
                                 If TypeOf f Is frmScores Then CType(Field(f, "cReplay"), Button).PerformClick() Else f.Close()
                             End Sub)
                 Dim Clock As Timer = Field(Main, "TimeKeeper")
                 ' A running clock and a title without the score show that replaying started a new
                 ' game.
                 Assert.True(Clock.Enabled)
                 Assert.Equal("Boggle - Boggler", Main.Text)
                 ' The clock is turned off before disposing, so it does not tick for a disposed
                 ' form.
                 Clock.Enabled = False
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub PauseHidesTilesAndStopsTheClockAndMoreTimeAddsExtraTime()
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Click(Main, "mRun")
                 Dim Tile As Label = CType(Field(Main, "lblLetter"), Label(,))(1, 1)
                 Dim Clock As Timer = Field(Main, "TimeKeeper")
                 Click(Main, "mnuPause")
                 Assert.False(Tile.Visible)
                 Assert.False(Clock.Enabled)
                 Click(Main, "mnuPause")
                 Assert.True(Tile.Visible)
                 Assert.True(Clock.Enabled)
                 Click(Main, "mnuMoreTime")
                 ' With no SetDuration call in this test, the game length is the default of 180
                 ' plus the 30 that More Time adds.
                 Assert.Equal(180 + 30, Field(Main, "mGameLength"))
                 Clock.Enabled = False
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub GridSizeRebuildsTheGrid()
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Dim Old As Label = CType(Field(Main, "lblLetter"), Label(,))(1, 1)
                 ' The last index of the rebuilt array equals the new size of 5, so Tiles(5, 5) is
                 ' a live tile that holds one capital letter.
                 Click(Main, "m55")
                 Assert.True(Old.IsDisposed)
                 Dim Tiles(,) As Label = Field(Main, "lblLetter")
                 Assert.Equal(5, UBound(Tiles, 1))
                 Assert.Matches("^[A-Z]$", Tiles(5, 5).Text)
                 Assert.Equal(5, CType(Field(Main, "mGrid"), BoggleGrid).Size)
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub CheckLightsThePathAndTellsWhatTheWordIs()
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Dim Grid As BoggleGrid = Field(Main, "mGrid")
                 Dim Word As String = WordOnGrid(Grid, Main.mDict, 3)
                 Dim Status As Label = Label(Main, "lblTimeLeft")
                 Enter(Main, "tSearchText", Word)
                 Assert.Equal("Word Valid", Status.Text)
                 Dim First As BoggleGrid.TilePos = Grid.TraceWord(Word)(1)
                 Dim Tile As Label = CType(Field(Main, "lblLetter"), Label(,))(First.X, First.Y)
                 ' The path tile turns yellow while PathTimer runs and goes back to khaki once
                 ' PathTimer stops; the two waits are bounded at 3 and 5 seconds.
                 RunUntil(Function() Tile.BackColor = Color.Yellow, 3)
                 Assert.Equal(Color.Yellow, Tile.BackColor)
                 RunUntil(Function() Not CType(Field(Main, "PathTimer"), Timer).Enabled, 5)
                 Assert.Equal(Color.Khaki, Tile.BackColor)

                 Dim Letters As String = LettersOf(Grid)
                 ' A row of four grid letters traces on the grid, so the status can only reject it
                 ' as not in the dictionary.
                 Enter(Main, "tSearchText", Enumerable.Range(0, 4).Select(Function(r) Letters.Substring(r * 4, 4)).First(Function(w) Not Main.mDict.Check(w)))
                 Assert.Equal("Word not in dictionary", Status.Text)
                 Dim Absent As Char = "abcdefghijklmnopqrstuvwxyz".First(Function(ch) Not Letters.Contains(ch))
                 ' When the first letter is missing from the grid, the status names that letter.
                 ' When only a later letter is missing, as in the next entry, the status gives the
                 ' generic message.
                 Enter(Main, "tSearchText", Absent & "a")
                 Assert.Equal(Absent & " not on grid", Status.Text)
                 Enter(Main, "tSearchText", Letters(0) & Absent)
                 Assert.Equal("Word not on grid", Status.Text)
                 Enter(Main, "tSearchText", "x")
                 Assert.Equal("Word not on grid", Status.Text)
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub AddToDictionaryAppendsTheSelectedGuess()
        ' Adding a word writes to this file, so its text is saved here and written back in the
        ' Finally block.
        Dim WordFile As String = AppPath & "wordlist.txt"
        Dim Saved As String = IO.File.ReadAllText(WordFile)
        Try
            OnUI(Sub()
                     Dim Main As frmMain = NewMain()
                     Dim Guesses As RichTextBox = Field(Main, "rtfGuesses")
                     Dim Messages As List(Of String) = WithDialogs(
                         Sub()
                             ' This first click comes before any text is selected and gives "No
                             ' word could be found".
                             Click(Main, "mnuAddWord")
                             ' A double-click selection ends in the tab or line end after the word.
                             Guesses.Text = "zorbat" & vbTab & "cat" & vbTab
                             ' Characters 0 to 6 are "zorbat" and its tab, which gets the word
                             ' added; the next selection, 7 to 10, is "cat" and its tab, which is
                             ' already in the dictionary.
                             Guesses.Select(0, 7)
                             Click(Main, "mnuAddWord")
                             Guesses.Select(7, 4)
                             Click(Main, "mnuAddWord")
                         End Sub, Sub(f) f.Close())
                     Assert.Equal({"No word could be found", "Word has been added to the dictionary", "Word already in dictionary"}, Messages)
                     Assert.True(Main.mDict.Check("zorbat"))
                     Main.Dispose()
                 End Sub)
            ' The added word went to the end of the file, on its own line, ended by CRLF.
            Assert.EndsWith(vbLf & "zorbat" & vbCrLf, IO.File.ReadAllText(WordFile))
        Finally
            IO.File.WriteAllText(WordFile, Saved)
        End Try
    End Sub
End Class
