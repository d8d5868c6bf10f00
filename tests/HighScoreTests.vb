''' <summary>
''' Stores three games directly through Scores, two on grid size 4 and one on size 5, then drives
''' the High Scores form from frmMain. The list is read after each change of the player and
''' grid-size boxes, and Replay without a selection must warn. Replay of a selected game must
''' restart frmMain on a grid generated from the same number. Once the replayed game ends, its
''' stored row is rewritten.
''' </summary>
Public Class HighScoreTests
    Inherits ProgramTest

    ' Stores a game as the end of a game does.
    Private Sub SaveGame(ByVal Score As Scores, ByVal GameID As Long, ByVal Player As String, ByVal ParamArray Words() As String)
        Score.Reset()
        ' These fixed computer words total 10 points, so the expected percents below are 5, 1 and
        ' 2 points out of 10.
        Score.CompiWords = {Nothing, "cat", "tree", "house", "stream"}
        Score.PlayerWords(0, Player) = Words
        Score.SaveScore(GameID)
    End Sub

    <Fact>
    Public Sub TopScoresFollowSizeAndPlayerAndReplayRegeneratesTheGame()
        ResetDatabase()
        Dim Players As New PlayerProfiles(Connection())
        Players.AddNew("Ann")
        Players.AddNew("O'Neil")
        Dim Size4 As New Scores(Connection(), 4)
        SaveGame(Size4, 700000001, "Ann", Nothing, "cat")
        SaveGame(Size4, 700000002, "O'Neil", Nothing, "house", "tree")
        SaveGame(New Scores(Connection(), 5), 700000003, "Ann", Nothing, "tree")
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 SetDuration(Main, 2)
                 Dim Lists As New List(Of String)
                 Dim Messages As List(Of String) = WithDialogs(Sub() Click(Main, "mnuHiScores"),
                     Sub(f)
                         ' The outer watcher also meets the message boxes opened in here, which
                         ' the inner watcher closes, so only the scores form is handled.
                         If Not TypeOf f Is frmScores Then Return
                         Dim Scores As ListView = Field(f, "lvScores")
                         Dim Show = Sub() Lists.Add(String.Join(";", Scores.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(",", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(2).Select(Function(s) s.Text)))))
                         Show()
                         CType(Field(f, "cbPlayer"), ComboBox).SelectedItem = "O'Neil"
                         Show()
                         CType(Field(f, "cbGridSize"), ComboBox).SelectedIndex = 1
                         Show()
                         CType(Field(f, "cbPlayer"), ComboBox).SelectedIndex = 0
                         Show()
                         CType(Field(f, "cbGridSize"), ComboBox).SelectedIndex = 0
                         Lists.AddRange(WithDialogs(Sub() CType(Field(f, "cReplay"), Button).PerformClick(), Sub(m) m.Close()))
                         ' By the first listing, the second row is Ann's game 700000001.
                         Scores.Items(1).Selected = True
                         CType(Field(f, "cReplay"), Button).PerformClick()
                     End Sub)
                 Assert.Equal({"O'Neil,5,50,4,700000002;Ann,1,10,4,700000001", "O'Neil,5,50,4,700000002", "", "Ann,2,20,5,700000003",
                               "Please select at least one game from the list"}, Lists)
                 Dim Replayed As New BoggleGrid("letters.txt", 4, {Nothing, AppPath & "tiles4.txt", AppPath & "tiles5.txt"})
                 Replayed.Generate(700000001)
                 Dim Grid As BoggleGrid = Field(Main, "mGrid")
                 Assert.Equal(700000001L, Grid.ID)
                 Assert.Equal(LettersOf(Replayed), LettersOf(Grid))
                 WithDialogs(Sub() RunUntil(Function() Main.Text.Contains("[Score"), 20), Sub(f) f.Close())
                 Main.Dispose()
             End Sub)
        ' The replayed game's row is updated, not added again.
        Assert.Equal(3, Query("SELECT * FROM Games").Rows.Count)
        ' The replay ran under frmMain's current player and no words were entered, so the stored
        ' row now shows Boggler and 0 points in place of Ann and 1.
        Assert.Equal({"Boggler", 0L}, Query("SELECT Player, PlayerScore FROM Games WHERE GameID = 700000001").Rows(0).ItemArray)
    End Sub
End Class
