''' <summary>
''' Tests the game's rules without the main form: tracing words on grids fixed by GridOf, drawing
''' tiles within their counts, the computer player's search and dictionary checks. It also covers
''' player profiles, seeded grids, scoring with ranks, the word-viewer helpers, the query window and
''' the HTML parser's paths. Word arrays here are read from slot 1, with slot 0 left as Nothing.
''' Tests that touch the database empty it first with ResetDatabase.
''' </summary>
Public Class GridTests
    Inherits ProgramTest
    <Fact>
    Public Sub TraceWordFollowsNeighboursWithoutReusingATile()
        Dim Grid As BoggleGrid = GridOf("gina", "qqqq", "qqqq", "qqqq")
        Dim Path() As BoggleGrid.TilePos = Grid.TraceWord("gin")
        Assert.Equal(3, UBound(Path))
        ' X is the row and Y the column, so g, i and n on row 1 sit at columns 1, 2 and 3.
        Assert.Equal({1, 1, 1, 2, 1, 3}, {Path(1).X, Path(1).Y, Path(2).X, Path(2).Y, Path(3).X, Path(3).Y})
        ' The tile of the first g cannot be used again for the last letter.
        Assert.Equal("Word not on grid", Assert.ThrowsAny(Of Exception)(Function() Grid.TraceWord("ging")).Message)
        ' A letter missing from the grid fails with a message naming that letter.
        Assert.Equal("z not on grid", Assert.ThrowsAny(Of Exception)(Function() Grid.TraceWord("zag")).Message)
    End Sub

    <Fact>
    Public Sub TraceWordGoesDiagonallyAndBacktracks()
        ' The first a next to t leads nowhere; the path must come back and take the other one.
        Dim Grid As BoggleGrid = GridOf("tax", "aqq", "rqq")
        Dim Path() As BoggleGrid.TilePos = Grid.TraceWord("tar")
        ' The a at row 1, column 2 touches no r, so the path takes the a at row 2, column 1 and
        ' then the r at row 3, column 1.
        Assert.Equal({2, 1, 3, 1}, {Path(2).X, Path(2).Y, Path(3).X, Path(3).Y})
    End Sub

    <Fact>
    Public Sub TilesKeepToTheirCountsAndLargerGridsDrawFreely()
        Dim Tiles() As String = {Nothing, AppPath & "tiles4.txt", AppPath & "tiles5.txt"}
        ' Each line of the tile file is a letter, one separator character and its count, as in
        ' a,1.
        Dim Limits As Collections.Generic.Dictionary(Of Char, Integer) = IO.File.ReadAllLines(Tiles(1)).ToDictionary(Function(l) l(0), Function(l) CInt(l.Substring(2)))
        Dim Grid As New BoggleGrid("letters.txt", 4, Tiles)
        For Seed As Integer = 700000001 To 700000020
            Grid.Generate(Seed)
            ' Across twenty seeds, no letter exceeds its count from tiles4.txt.
            Assert.All(LettersOf(Grid).GroupBy(Function(ch) ch), Sub(g) Assert.True(g.Count <= Limits(g.Key), g.Count & " " & g.Key))
        Next
        ' The list has tile files only at slots 1 and 2, yet a size-6 grid still gets 36 lowercase
        ' letters.
        Assert.Matches("^[a-z]{36}$", LettersOf(New BoggleGrid("letters.txt", 6, Tiles)))

        IO.File.WriteAllLines(AppPath & "twotiles.txt", {"a,1", "b,1"})
        Dim Finite As New FiniteDrawingSet(AppPath & "twotiles.txt")
        For Draw As Integer = 1 To 20
            Finite.Reset()
            ' With one a and one b, two draws after Reset must give different letters.
            Assert.NotEqual(Finite.DrawOne, Finite.DrawOne)
        Next
        Finite.Reset()
        ' After Reset, checking a is true once and false the second time, as the file holds one a.
        Assert.Equal({True, False}, {Finite.CheckEvent("a"), Finite.CheckEvent("a")})
    End Sub

    <Fact>
    Public Sub ComputerPlayerTriesTheOtherNeighboursOfARejectedRun()
        ' From r, the q and then the x make runs of four consonants; the a after them leads on to p.
        Dim Player As New CompiPlayer("wordlist.txt", 6, 3)
        Player.StartPlaying(GridOf("strq", "xxax", "xxpx", "xxxx"), 5)
        ' strap is found only if the search goes on to the a after rejecting the q and x runs.
        Assert.Contains("strap", Player.WordsGuessed)
    End Sub
End Class

Public Class DictionaryTests
    Inherits ProgramTest
    <Fact>
    Public Sub CheckKeepsToTheLengthRangeAndPlausibleWords()
        ' Words of 3 to 6 letters pass the length check, as the cases below show.
        Dim Dict As New Dictionary("wordlist.txt", 6, 3)
        Assert.True(Dict.Check("cat"))
        Assert.False(Dict.Check("at"))          ' shorter than the range
        Assert.False(Dict.Check("cattle" & "s")) ' longer than the range
        Assert.False(Dict.Check("queue"))       ' in the file, but four vowels in a row
        Assert.False(Dict.Check("qzx"))
        Assert.True(Dict.PlausibleWord("tree"))
        ' angst has the run n, g, s, t of four consonants, just as queue has four vowels in a row.
        Assert.False(Dict.PlausibleWord("angst"))
    End Sub
End Class

Public Class PlayerProfileTests
    Inherits ProgramTest
    <Fact>
    Public Sub AddOnceAndRemoveTheLastLeavesBoggler()
        ResetDatabase()
        Dim Players As New PlayerProfiles(Connection())
        Assert.True(Players.AddNew("Ann"))
        ' Names match without regard to case, so ann is refused and no second row is written.
        Assert.False(Players.AddNew("ann"))
        Assert.Equal(1, Query("SELECT * FROM Users").Rows.Count)
        Players.Remove("Ann")
        ' Removing the last player brings back Boggler, both in the 1-based list and in the table.
        Assert.Equal({Nothing, "Boggler"}, Players.ListAll)
        Assert.Equal("Boggler", Query("SELECT UserName FROM Users").Rows(0)(0))
    End Sub
End Class

Public Class SeedTests
    Inherits ProgramTest

    <Fact>
    Public Sub SameSeedGivesSameLettersAndSeedsASecondApartDiffer()
        Dim Grid As New BoggleGrid("letters.txt", 4)
        Grid.Generate(700000000)
        Dim First As String = LettersOf(Grid)
        Grid.Generate(700000001)
        Assert.NotEqual(First, LettersOf(Grid))
        Grid.Generate(700000000)
        Assert.Equal(First, LettersOf(Grid))
        Assert.Equal(700000000L, Grid.ID)
    End Sub
End Class

Public Class ScoreTests
    Inherits ProgramTest

    <Fact>
    Public Sub PointsDistributionsAndRank()
        ResetDatabase()
        Dim Score As New Scores(Connection(), 4)
        Dim Ranks As New List(Of Integer)
        ' Each HighScore event reports the rank row the score reached.
        AddHandler Score.HighScore, Sub(s, e) Ranks.Add(e.Row)
        Score.MinWordLength = 3
        Score.Reset()
        ' A word under the minimum length is counted but never scored.
        Score.CompiWords = {Nothing, "cat", "tree", "house", "ab"}
        Score.PlayerWords(0, "Ann") = {Nothing, "cat", "house"}
        ' cat, tree and house score 1, 2 and 3; ab is shorter than the minimum of 3.
        Assert.Equal(1 + 2 + 3, Score.CompiPoints)
        Assert.Equal(1 + 3, Score(0))
        ' Distributions count words per length from 3 up, here one each of lengths 3, 4 and 5; ab
        ' is left out of them but counted in CompNumWords.
        Assert.Equal({1, 1, 1}, Score.CompDist)
        Assert.Equal({1, 0, 1}, Score.PlayerDist(0))
        Assert.Equal(4, Score.CompNumWords)
        Assert.Equal(1, Score.SaveScore(101))
        ' A tie ranks below the stored score.
        Assert.Equal(2, Score.SaveScore(102))
        ' A game played again is not ranked against its own stored score, and its row is updated.
        Assert.Equal(2, Score.SaveScore(101))
        Assert.Equal({1, 2, 2}, Ranks)
        Assert.Equal(2, Query("SELECT * FROM Games").Rows.Count)
        Dim Row As DataRow = Query("SELECT * FROM Games WHERE GameID = 101").Rows(0)
        ' The stored profiles are the distributions joined by %.
        Assert.Equal({"Ann", "1%0%1", "1%1%1"}, {Row("Player"), Row("PlayerProfile"), Row("CompuProfile")})
    End Sub
End Class

Public Class WordListTests
    Inherits ProgramTest

    <Fact>
    Public Sub FilterArrayKeepsWordsOfOneLengthFromSlotOne()
        Dim List As New frmListDisplay
        ' Kept words stay in order after slot 0; when nothing matches, the result is Nothing.
        Assert.Equal({Nothing, "tree", "door"}, Invoke(List, "FilterArray", 4, New String() {Nothing, "cat", "tree", "door"}))
        Assert.Null(Invoke(List, "FilterArray", 5, New String() {Nothing, "cat", "tree"}))
        List.Dispose()
    End Sub

    <Fact>
    Public Sub MarkItemsWithoutScoresMarksTheCommonWords()
        Dim List As New frmListDisplay
        List.WordArray = {Nothing, "cat", "tree"}
        List.MarkItems({Nothing, "tree"})
        Assert.Equal("Viewer - 2 words  [Common - 1  (50 %)]", List.Text)
        List.Dispose()
    End Sub

    <Fact>
    Public Sub RemoveWordRewritesTheWordFile()
        IO.File.WriteAllLines(AppPath & "wordcopy.txt", {"cat", "dog", "cattle"})
        Dim Dict As New Dictionary("wordcopy.txt", 6, 3)
        Assert.True(Dict.RemoveWord("cat"))
        Assert.False(Dict.RemoveWord("cat"))
        Assert.Equal({"dog", "cattle"}, IO.File.ReadAllLines(AppPath & "wordcopy.txt"))
        ' Refresh rereads the file, so Check sees the removal.
        Dict.Refresh()
        Assert.False(Dict.Check("cat"))
        Assert.True(Dict.Check("cattle"))
        ' Four vowels in a row: Check never finds it, but it is written once and can be removed.
        Assert.True(Dict.AddWord("queue"))
        Assert.False(Dict.AddWord("queue"))
        Assert.Equal({"dog", "cattle", "queue"}, IO.File.ReadAllLines(AppPath & "wordcopy.txt"))
        Assert.True(Dict.RemoveWord("queue"))
        Assert.Equal({"dog", "cattle"}, IO.File.ReadAllLines(AppPath & "wordcopy.txt"))
    End Sub

    <Fact>
    Public Sub QueryWindowShowsOnlyTheColumnsOfTheLastQuery()
        ResetDatabase()
        Dim Sql As New frmSQLquery
        Sql.Connection = Connection()
        For Each Statement As String In {"SELECT * FROM Users", "SELECT GameID FROM Games"}
            CType(Field(Sql, "tSQL"), TextBox).Text = Statement
            Invoke(Sql, "tSQL_KeyPress", Sql, New KeyPressEventArgs(Chr(13)))
        Next
        ' Enter runs each statement in turn, and the earlier query's columns are not kept beside
        ' GameID.
        Assert.Equal({"GameID"}, CType(Field(Sql, "mdsResults"), DataSet).Tables(0).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Sql.Dispose()
    End Sub
End Class

Public Class HtmlParserTests
    Inherits ProgramTest

    <Fact>
    Public Sub PathOfAndSelectSingleNodeRoundTrip()
        OnUI(Sub()
                 Dim Doc As New mshtml.HTMLDocument("<html><body><div>a</div><div><p>x</p><span>s</span><p>y<b>z</b></p></div></body></html>", New TextBox)
                 Dim Parser As New HTMLparser(Doc)
                 ' Segments take the form TAG:n/, with n counting from 1 among children of that
                 ' tag, so this path is the second div, then its second p, then its b.
                 Dim Bold As mshtml.IHTMLElement = Parser.SelectSingleNode("DIV:2/P:2/B/")
                 Assert.Equal("z", Bold.innerText)
                 ' PathOf writes the index on every segment, even when it is :1.
                 Assert.Equal("DIV:2/P:2/B:1/", Parser.PathOf(Bold))
                 Assert.Same(Bold, Parser.SelectSingleNode(Parser.PathOf(Bold)))
                 ' Without ":n" a segment means the first element of its tag.
                 Assert.Equal("x", Parser.SelectSingleNode("DIV:2/P/").innerText)
                 Assert.Throws(Of NodeNotFoundException)(Function() Parser.SelectSingleNode("DIV:3/"))
                 ' A missing position and a missing child both throw NodeNotFoundException.
                 Assert.Throws(Of NodeNotFoundException)(Function() Parser.SelectSingleNode("DIV:1/P:1/"))
             End Sub)
    End Sub
End Class
