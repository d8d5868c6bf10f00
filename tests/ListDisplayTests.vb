''' <summary>
''' Exercises the computer-words viewer after a real short game in which the player shares two
''' computer words. Key sends a character to the viewer's KeyPress handler and answers any input box
''' it opens; Items reads the list, or only its red rows, which hold the shared words. The test
''' checks the listing, the length and substring filters, the letter profile drawn on frmMain's
''' tiles, tracing a word, removing it from the word file, the two charts, and that closing keeps
''' the window for reuse.
''' </summary>
Public Class ListDisplayTests
    Inherits ProgramTest

    Private Sub Key(ByVal List As Form, ByVal Ch As Char, Optional ByVal Answer As String = Nothing)
        WithDialogs(Sub() Invoke(List, "frmListDisplay_KeyPress", List, New KeyPressEventArgs(Ch)), Sub(f) AnswerInput(f, Answer))
    End Sub

    Private Function Items(ByVal List As Form, Optional ByVal Red As Boolean = False) As String()
        Return CType(Field(List, "lvDisplay"), ListView).Items.Cast(Of ListViewItem).Where(Function(i) Not Red OrElse i.ForeColor = Color.Red).Select(Function(i) i.Text).ToArray
    End Function

    <Fact>
    Public Sub ComputerWordsListFiltersTracesProfilesRemovesAndGraphs()
        ResetDatabase()
        Dim WordFile As String = AppPath & "wordlist.txt"
        Dim Saved As String = IO.File.ReadAllText(WordFile)
        Try
            OnUI(Sub()
                     Dim Main As frmMain = NewMain()
                     Dim Common() As String = PlayGameSharingTwoWords(Main)
                     Dim Players() As CompiPlayer = Field(Main, "mCP")
                     Dim Words As New UniqueStringList
                     ' The words of both computer players are merged without duplicates, and the
                     ' 1-based SortedArray is read from slot 1.
                     Words.Merge(Players(0).WordsGuessed)
                     Words.Merge(Players(1).WordsGuessed)
                     Dim Score As Scores = Field(Main, "mPlayerScores")
                     Dim Opened As New List(Of Form)
                     WithDialogs(Sub() Click(Main, "mShowCompi"),
                         Sub(List)
                             Opened.Add(List)
                             Assert.Equal(Words.SortedArray.Skip(1), Items(List))
                             Assert.Equal(Common, Items(List, True))
                             ' The percent is CInt(100 * player / computer), so 10 points against
                             ' 40 shows as ( 25 %).
                             Assert.Equal("Computer     : " & Score.CompiPoints & "  Points  " & vbCrLf & "Your score   : " & Score(0) & "  Points  ( " &
                                          CInt(100 * Score(0) / Score.CompiPoints) & " %)", Label(List, "lblScore").Text)
                             ' Two common words out of, say, 40 give CInt(200 / 40) = 5 %.
                             Assert.Equal("Viewer - " & Words.Length & " words  [Common - 2  (" & CInt(200 / Words.Length) & " %)]", List.Text)

                             Key(List, "="c, "3")
                             Assert.Equal(Words.SortedArray.Skip(1).Where(Function(w) w.Length = 3), Items(List))
                             Assert.Equal(Common.Where(Function(w) w.Length = 3), Items(List, True))
                             ' Cancelling the length prompt restores the whole list.
                             Key(List, "="c)
                             Assert.Equal(Words.Length, Items(List).Length)
                             ' The substring is taken from a shared word, so at least that word
                             ' stays red.
                             Key(List, "\"c, Common(0).Substring(1, 2))
                             Assert.Equal(Words.SortedArray.Skip(1).Where(Function(w) w.Contains(Common(0).Substring(1, 2))), Items(List))
                             Assert.Contains(Common(0), Items(List, True))

                             ' Profile: every letter of every computer word is one step on a tile.
                             Key(List, "["c)
                             ' frmMain's lblScore is a two-dimensional label array with unused
                             ' Nothing slots; summed over the tiles, the counts equal all letters
                             ' of the listed words.
                             Dim Counts(,) As Label = Field(Main, "lblScore")
                             Assert.Equal(Words.SortedArray.Skip(1).Sum(Function(w) w.Length), Counts.Cast(Of Label).Where(Function(l) l IsNot Nothing).Sum(Function(l) CInt(l.Text)))

                             Dim View As ListView = Field(List, "lvDisplay")
                             View.Items(0).Selected = True
                             ' The apostrophe key traces the selected word on frmMain's grid,
                             ' which reports it valid and starts PathTimer.
                             Key(List, "'"c)
                             Assert.Equal("Word Valid", Label(Main, "lblTimeLeft").Text)
                             Assert.True(CType(Field(Main, "PathTimer"), Timer).Enabled)

                             Dim Removed As String = View.Items(0).Text
                             ' The same word is removed twice: the first call drops it from the
                             ' word file and from the loaded dictionary, and the second finds it
                             ' gone.
                             Dim Messages As List(Of String) = WithDialogs(Sub()
                                                                               CType(Field(List, "mnuRemove"), MenuItem).PerformClick()
                                                                               CType(Field(List, "mnuRemove"), MenuItem).PerformClick()
                                                                           End Sub, Sub(m) m.Close())
                             Assert.Equal({"Word has been removed from the dictionary" & vbCrLf & "It will no longer be used the next time you start the program",
                                           "Word is not in the dictionary"}, Messages)
                             Assert.DoesNotContain(Removed, IO.File.ReadAllLines(WordFile))
                             Assert.False(Main.mDict.Check(Removed))

                             CType(Field(List, "tabsMain"), TabControl).SelectedIndex = 1
                             For Each Chart As String In {"chrtProfile", "chrtCommSize"}
                                 Dim Series As Dundas.Charting.WinControl.SeriesCollection = CType(Field(List, Chart), Dundas.Charting.WinControl.Chart).Series
                                 ' There is one X point per allowed length, so lengths 3 to 6 give
                                 ' 3, 4, 5 and 6.
                                 Assert.Equal(Enumerable.Range(Score.MinWordLength, Score.MaxWordLength - Score.MinWordLength + 1).Select(Function(n) CDbl(n)),
                                              Series("Computer").Points.Select(Function(p) p.XValue))
                                 Dim Absolute As Boolean = Chart = "chrtProfile"
                                 ' CInt rounds halves to even, so a share of 5 words in 40 (12.5)
                                 ' plots as 12 on the percent chart.
                                 Assert.Equal(Score.CompDist.Select(Function(n) CDbl(If(Absolute, n, CInt(100 * n / Score.CompNumWords)))), Series("Computer").Points.Select(Function(p) p.YValue))
                                 Assert.Equal(Score.PlayerDist(0).Select(Function(n) CDbl(If(Absolute, n, CInt(100 * n / Score.PlayerNumWords)))), Series("You").Points.Select(Function(p) p.YValue))
                             Next
                             List.Close()
                         End Sub)
                     ' frmMain is enabled again once the viewer closes.
                     Assert.True(Main.Enabled)
                     ' Closing hid the window, and the next showing reuses it.
                     WithDialogs(Sub() Click(Main, "mShowCompi"), Sub(List)
                                                                      Opened.Add(List)
                                                                      List.Close()
                                                                  End Sub)
                     Assert.True(Main.Enabled)
                     Assert.Same(Opened(0), Opened(1))
                     Main.Dispose()
                 End Sub)
        Finally
            ' Restored even when an assert fails, since the removal above rewrote the shared word
            ' file.
            IO.File.WriteAllText(WordFile, Saved)
        End Try
    End Sub
End Class
